' Holds two unrelated helpers that share no state and work only through their arguments, returning
' results in ByRef parameters. The first walks a stack of columns from y back toward ye, following
' chained column numbers, to find the next available component. The second replaces marker
' characters in a string one at a time.
Imports Microsoft.Win32
Imports SpreadsheetGear
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Security
Imports System.Net.Mail
Imports System.Security.Cryptography

Partial Public Module ReportBuilder


    ''' <summary>
    ''' Starts at column y and scans columns downward toward ye for one whose enl entry contains the
    ''' current column number os. A hit moves os to that column and restarts the scan from there.
    ''' </summary>
    Sub ScanBackForBreak(ByRef xs As Integer, y As Integer, ByRef os As Integer, a(,) As Integer, co As Integer, aas As Integer, ByRef ns As Integer, ye As Integer, enl() As String, iret() As Integer, apc() As String, rt As Integer)
        '-FINDS NEXT AVAILABLE PRODUCT UP STACK, IF IN STACK
        '-XS=SET TO 1 IF NO COMPONENT FOUND
        '-OS=STACK COLUMN NUMBER OF AVAILABLE COMPONENT WHICH IS CURRENTLY S/UP
        Dim ourflg As Integer
        Dim x As Integer
        ourflg = 0
        xs = 0
        os = y
        ' A negative entry in row co for the starting column means nothing is available, so the
        ' method returns with xs=1 and os left at y.
        If a(co, y) < 0 Then
            xs = 1
            Exit Sub
        End If

        If aas <> 0 Then
            ns = 1
        Else
            ns = 0
        End If

        ' With ns=1, the outer loop ends one column earlier. For example, with ye=3 it stops once
        ' os<=4 instead of os<=3.
        Do

            For x = os - 1 To ye Step -1
                ' LTrim drops the leading space that Str gives positive numbers, so os=12 searches
                ' for "12".
                If InStr(1, enl(x), LTrim(Str(os))) > 0 Then
                    If a(co, x) < 0 Then
                        xs = 1
                        ourflg = 1
                        Exit For
                    End If
                    os = x
                    Exit For
                End If
                ' The scan also ends at a column whose iret is zero and whose apc is nonempty, or
                ' at ye. When rt is nonzero, it ends at a column whose first two apc characters
                ' differ from column y's.
                If iret(x) = 0 And apc(x) <> String.Empty Then
                    ourflg = 1
                    Exit For
                End If
                If x = ye Then ourflg = 1
                If rt <> 0 Then
                    If Left(apc(y), 2) <> Left(apc(x), 2) Then ourflg = 1
                End If
            Next x
        Loop Until ourflg Or os - 1 < ye + ns

    End Sub

    Sub StripMarkerCharacters(ByRef ze As String)
        Dim passCount, markerPosition As Integer
        passCount = 1
        Do
            markerPosition = 0
            ' Each later match overwrites markerPosition, so only the last marker found in this
            ' check order is replaced per pass. The ten passes allow at most ten replacements.
            If InStr(1, ze, StringTable.drh(1771146887), CompareMethod.Binary) > 0 Then
                markerPosition = InStr(1, ze, StringTable.drh(1771146887), CompareMethod.Binary)
            End If
            If InStr(1, ze, StringTable.drh(1771174617), CompareMethod.Binary) > 0 Then
                markerPosition = InStr(1, ze, StringTable.drh(1771174617), CompareMethod.Binary)
            End If
            If InStr(1, ze, StringTable.drh(1771146911), CompareMethod.Binary) > 0 Then
                markerPosition = InStr(1, ze, StringTable.drh(1771146911), CompareMethod.Binary)
            End If
            If InStr(1, ze, StringTable.drh(1771146903), CompareMethod.Binary) > 0 Then
                markerPosition = InStr(1, ze, StringTable.drh(1771146903), CompareMethod.Binary)
            End If
            If InStr(1, ze, StringTable.drh(1771146991), CompareMethod.Binary) > 0 Then
                markerPosition = InStr(1, ze, StringTable.drh(1771146991), CompareMethod.Binary)
            End If
            If markerPosition > 0 Then
                Mid(ze, markerPosition, 1) = StringTable.drh(1771173413)
                ze = Trim(ze)
            End If
            passCount = passCount + 1
        Loop Until passCount > 10
    End Sub

End Module
