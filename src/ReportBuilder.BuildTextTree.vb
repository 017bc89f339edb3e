' Works out, for one group of a hierarchical row list, which rows stand on their own, which become
' subtotals and which fold into an ancestor. The outcome is written in place into assigned,
' subtotals, totals and labels, and into module tables such as LinkTable. Rows relate by depth
' (levels), by code containment, where a descendant's code contains its ancestor's code, and by
' childLists text holding child row numbers. The passes run in order: they plant tiny marker
' amounts, make direct assignments, roll totals up from the deepest level, then attach and trim
' labels. A runtime error sets ConfigFileLoader.ErrorFlag2 and execution resumes at the next
' statement.
Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Compatibility
Imports Renci.SshNet

Partial Public Module ReportBuilder
    ''' <summary>
    ''' The arrays are passed ByVal, but an array is a reference, so element writes to amounts,
    ''' owners, assigned, totals, labels, subtotals, activeFlags, notes and the others are seen by
    ''' the caller; this is how the Sub returns its result. Two-dimensional arrays are indexed by
    ''' group, then row. Most passes act only on rows where owners(groupIndex, row) equals
    ''' groupIndex. firstRow and lastRow bound every row scan.
    ''' </summary>
    Public Sub BuildTextTree(ByVal percents(,) As Single, ByVal descriptions() As String, ByVal firstRow As Integer,
            ByVal lastRow As Integer, ByVal indents() As Integer, ByVal owners(,) As Integer,
            ByVal levels() As Integer, ByVal detailFlags() As Integer, ByVal assigned(,) As Integer,
            ByVal amounts(,) As Double, ByVal threshold As Double, ByVal labels(,) As String,
            ByVal totals(,) As Double, ByVal codes() As String, ByVal childLists() As String,
            ByVal factors(,,) As Single, ByVal activeFlags(,) As Integer, ByVal maxLevels() As Integer,
            ByVal subtotals(,) As Integer, ByVal notes() As Integer, ByVal percentColumn As Integer,
            ByVal groupIndex As Integer, ByVal categoryMode As Integer, ByVal prefixMode As Integer, ByVal fileMode As Integer,
            ByVal fileNames() As String, ByVal extraFlags() As Integer)
        Dim crossIndex As Integer = 0
        Dim hasChildLabel As Integer = 0
        Dim amountSum As Double = 0.0#
        Dim totalSum As Double = 0.0#
        Dim markerPos As Integer = 0
        Dim scanCount As Integer = 0
        Dim scanResult As Integer = 0
        Dim scanRow As Integer = 0
        Dim hasSibling As Integer = 0
        Dim hasAmountAbove As Integer = 0
        ' childMarks is reallocated for each candidate parent in the label-collapse pass.
        ' childMarks(r) = 1 marks a child r whose label is cleared if the parent takes over the
        ' children's label.
        Dim childMarks() As Integer = Nothing
        Dim hasOpenLabel As Integer = 0
        Dim childLabel As String = String.Empty
        Dim blocked As Integer = 0
        Dim skipPass As Integer = 0
        Dim found As Integer = 0
        Dim lineCode As String = String.Empty
        Dim codeLength As Integer = 0
        Dim slot As Integer = 0
        Dim lineText As String = String.Empty
        Dim fileCodes() As String
        Dim headerLine As String = String.Empty
        Dim codeCount As Integer = 0
        Dim openMode As Integer = 0
        Dim prefixNumber As Integer = 0
        Dim scanOffset As Integer = 0
        Dim searchRow As Integer = 0
        Dim done As Integer = 0
        Dim siblingLength As Integer = 0
        Dim nextRow As Integer = 0
        Dim currentRow As Integer = 0
        Dim hasMatch As Integer = 0
        Dim applyTotal As Integer = 0
        Dim rowTotal As Double = 0.0#
        Dim level As Integer = 0
        Dim hasMarker As Integer = 0
        Dim hasChildAmount As Integer = 0
        Dim namedCount As Integer = 0
        Dim amountCount As Integer = 0
        Dim category As Integer = 0
        Dim categoryCount As Integer = 0
        Dim inner As Integer = 0
        Dim hasType2 As Integer = 0
        Dim linkedRow As Integer = 0
        Dim part As Integer = 0
        Dim linkedSum As Double = 0.0#
        Dim delimiter As String = String.Empty
        Dim childList As String = String.Empty
        Dim hasLarge As Integer = 0
        Dim childSum As Double = 0.0#
        Dim hasChildren As Integer = 0
        ' excluded(r) holds r when prefix mode decides that row r must not spread placeholder
        ' amounts to its children; zero means the row is not excluded. The array lives only until
        ' the placeholder pass ends.
        Dim excluded() As Integer = Nothing
        Dim baseCategory As Integer = 0
        Dim rowCategory As Integer = 0
        Dim categoryRow As Integer = 0
        Dim linkState As Integer = 0
        Dim other As Integer = 0
        ' topCount counts the named level-0 rows of the group. With more than one such row, every
        ' nonzero level-0 total becomes a subtotal even when it is below threshold.
        Dim topCount As Integer = 0
        Dim positiveCount As Integer = 0
        Dim parents() As Integer = Nothing
        Dim row As Integer = 0
        Dim hasOtherCode As Integer
        Dim hasAssignedChild As Integer
        Dim clearAll As Integer
        Dim linkRow As Integer
        Dim hasDetail As Integer
        Dim hasAssigned As Integer

        ' Any runtime error in the body, for example an index outside an array, jumps to
        ' ErrorHandler. The handler sets ConfigFileLoader.ErrorFlag2 and resumes at the statement
        ' after the failing one, instead of raising the error to the caller.
        On Error GoTo ErrorHandler

        ' Member rows with an empty code get activeFlags 0. Later passes that require a nonzero
        ' activeFlags (label collapse, the data-file check and the trimming passes) therefore
        ' ignore them.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If codes(row) = String.Empty Then
                    activeFlags(groupIndex, row) = 0
                End If
            End If
        Next
        ' For each member row whose CodeTable entry is 2, the backward scan looks for the nearest
        ' shallower row. It gives up at the first deeper row, at a row outside the group, or at a
        ' shallower row whose code is not contained in this row's code. Only when that ancestor
        ' carries a real amount are zero-amount, CodeTable-0 neighbours at the same level, in the
        ' unbroken run before and after this row, set to -0.00001.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If CodeTable(groupIndex, row) = 2 Then
                    For other = row - 1 To firstRow Step -1
                        If owners(groupIndex, other) <> groupIndex Then Exit For
                        If levels(other) > levels(row) Then Exit For
                        If levels(other) < levels(row) Then
                            If InStr(1, codes(row), codes(other), vbBinaryCompare) <> 0 Then
                                If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                    For inner = row - 1 To firstRow Step -1
                                        If levels(inner) = levels(row) Then
                                            If Abs(amounts(groupIndex, inner)) = 0.0# And CodeTable(groupIndex, inner) = 0 Then
                                                ' -0.00001 is a marker, not a value. It is nonzero,
                                                ' so tests such as amount <> 0 see it, but
                                                ' Abs(amount) > 0.00001 does not, so sums ignore it.
                                                ' Later passes look for exactly -0.00001 to block
                                                ' rollups and label collapses. The reset near the
                                                ' end, which runs when GroupCounts(0) and HasGroups
                                                ' are nonzero, sets it back to 0.
                                                amounts(groupIndex, inner) = -0.00001
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    For inner = row + 1 To lastRow
                                        If levels(inner) = levels(row) Then
                                            If Abs(amounts(groupIndex, inner)) = 0.0# And CodeTable(groupIndex, inner) = 0 Then
                                                amounts(groupIndex, inner) = -0.00001
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' CodeTable -1 rows get a similar treatment with the positive marker 0.00001. Unlike the
        ' pass above, this backward search passes over deeper rows and over shallower rows whose
        ' code does not match. It also passes over matching ancestors that have no real amount,
        ' and stops at the first one that has a real amount. Neighbours are taken while they stay
        ' in the group and their code contains that ancestor's code. Only same-level, non -1 rows
        ' with an exact zero amount are changed.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If CodeTable(groupIndex, row) = -1 Then
                    For other = row - 1 To firstRow Step -1
                        If owners(groupIndex, other) <> groupIndex Then Exit For
                        If levels(other) < levels(row) Then
                            If InStr(1, codes(row), codes(other), vbBinaryCompare) <> 0 Then
                                If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                    For inner = row - 1 To firstRow Step -1
                                        If owners(groupIndex, inner) <> groupIndex Then Exit For
                                        If InStr(1, codes(inner), codes(other), vbBinaryCompare) = 0 Then Exit For
                                        If prefixMode > 0 Then
                                            ' With prefixMode on, the neighbour run also ends
                                            ' where the first four characters differ, but only
                                            ' when both codes have at least four characters. For
                                            ' codes "1201A" and "1305B" the prefixes "1201" and
                                            ' "1305" differ, so the run stops there.
                                            If (Len(codes(inner)) >= 4) And (Len(codes(row)) >= 4) Then
                                                If Left(codes(inner), 4) <> Left(codes(row), 4) Then Exit For
                                            End If
                                        End If
                                        If levels(inner) = levels(row) Then
                                            If levels(inner) < levels(row) Then Exit For
                                            If CodeTable(groupIndex, inner) <> -1 And amounts(groupIndex, inner) = 0.0# Then
                                                amounts(groupIndex, inner) = 0.00001
                                            End If
                                        End If
                                    Next
                                    For inner = row + 1 To lastRow
                                        If owners(groupIndex, inner) <> groupIndex Then Exit For
                                        If InStr(1, codes(inner), codes(other), vbBinaryCompare) = 0 Then Exit For
                                        If prefixMode > 0 Then
                                            If (Len(codes(inner)) >= 4) And (Len(codes(row)) >= 4) Then
                                                If Left(codes(inner), 4) <> Left(codes(row), 4) Then Exit For
                                            End If
                                        End If
                                        If levels(inner) = levels(row) Then
                                            If levels(inner) < levels(row) Then Exit For
                                            If CodeTable(groupIndex, inner) <> -1 And amounts(groupIndex, inner) = 0.0# Then
                                                amounts(groupIndex, inner) = 0.00001
                                            End If
                                        End If
                                    Next
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' A parent found through its childLists text becomes CodeTable -1 itself when no row in
        ' the run directly after it, at this row's level and inside the group, has an entry other
        ' than -1. The child test is a substring search for the decimal row number; for example,
        ' row 7 is found in a list that contains "7". The scan keeps climbing after a match, so
        ' more than one listing row can be changed.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If CodeTable(groupIndex, row) = -1 And detailFlags(row) <> 0 Then
                    For other = row - 1 To firstRow Step -1
                        If owners(groupIndex, other) <> groupIndex Then Exit For
                        If levels(other) < levels(row) And InStr(1, childLists(other), CStr(row), vbBinaryCompare) <> 0 Then
                            hasOtherCode = 0
                            For inner = other + 1 To lastRow
                                If levels(inner) <> levels(row) Or owners(groupIndex, inner) <> groupIndex Then Exit For
                                If CodeTable(groupIndex, inner) <> -1 Then
                                    hasOtherCode = 1
                                    Exit For
                                End If
                            Next
                            If hasOtherCode = 0 Then CodeTable(groupIndex, other) = -1
                        End If
                    Next
                End If
            End If
        Next
        ' parents(r) records the row into whose totals row r was folded during the rollup. Zero
        ' means r was not folded, so row 0 cannot act as a parent.
        ReDim parents(lastRow)
        positiveCount = 0
        ' This pass counts named level-0 rows into topCount for the rollup. In a group with
        ' GroupCounts 0, every row with a real amount is assigned and its amount is copied into
        ' totals. Otherwise only detail rows that are not yet assigned and whose amount reaches
        ' threshold are assigned; they are labelled with their own code and passed to
        ' ApplyCrossLinks.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If levels(row) = 0 And codes(row) <> String.Empty Then
                    topCount += 1
                End If
                If amounts(groupIndex, row) > 0.00001 Then
                    positiveCount += 1
                End If
                If GroupCounts(groupIndex) = 0 Then
                    If Abs(amounts(groupIndex, row)) > 0.00001 Then
                        assigned(groupIndex, row) = groupIndex
                        totals(groupIndex, row) = amounts(groupIndex, row)
                    End If
                ElseIf detailFlags(row) And (assigned(groupIndex, row) = 0) Then
                    ' A row whose amount equals threshold exactly qualifies. A marker amount never
                    ' does, because Abs(0.00001) > 0.00001 is false.
                    If amounts(groupIndex, row) >= threshold And Abs(amounts(groupIndex, row)) > 0.00001 Then
                        assigned(groupIndex, row) = groupIndex
                        labels(groupIndex, row) = codes(row)
                        totals(groupIndex, row) = amounts(groupIndex, row)
                        ApplyCrossLinks(groupIndex, levels, row, crossIndex, other, firstRow, linkState, owners, amounts, assigned, subtotals, threshold, codes)
                    End If
                End If
            End If
        Next
        ' Nonzero LinkTable entries mark rows that the rollup and labelling passes treat
        ' differently. A member row with CodeTable -2 and no entry yet gets LinkTable 1 here.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If LinkTable(groupIndex, row) = 0 And CodeTable(groupIndex, row) = -2 Then
                    LinkTable(groupIndex, row) = 1
                End If
                ' When a keyword source is active, each member row whose code equals an entry of
                ' KeywordList from index 1 upward is assigned to its owner group. It takes its own
                ' amount and its code as label, whatever the threshold.
                If KeywordSource > 0 And KeywordCount > 0 Then
                    For other = 1 To UBound(KeywordList)
                        If KeywordList(other) = codes(row) Then
                            assigned(groupIndex, row) = owners(groupIndex, row)
                            totals(groupIndex, row) = amounts(groupIndex, row)
                            labels(groupIndex, row) = codes(row)
                        End If
                    Next
                End If
            End If
            ' This check sits outside the owner test, so any row in range with a real negative
            ' amount is marked in LinkTable. The -0.00001 marker is not below -0.00001, so it
            ' stays unmarked.
            If amounts(groupIndex, row) < -0.00001 Then
                LinkTable(groupIndex, row) = 1
            End If
        Next
        ' In category mode, a row whose childLists is just its own number lists only itself, and
        ' such a member row with a positive amount is assigned directly. Str(12) yields " 12" with
        ' a leading space for the sign, and Trim turns it into "12" for the comparison.
        If categoryMode <> 0 Then
            For row = firstRow To lastRow
                If childLists(row) = Trim(Str(row)) Then
                    If owners(groupIndex, row) = groupIndex And amounts(groupIndex, row) > 0.0# Then
                        assigned(groupIndex, row) = owners(groupIndex, row)
                        totals(groupIndex, row) = amounts(groupIndex, row)
                        labels(groupIndex, row) = codes(row)
                    End If
                End If
            Next
        End If
        ' An assigned row is released when one of its descendants maps to the same category and
        ' that descendant is unassigned, has a nonzero amount and is not a subtotal. Releasing
        ' clears assigned and totals, so the rollup later decides the row together with that
        ' descendant. Rows whose label contains the StringTable 1771174617 text keep their
        ' assignment. rowCategory is read after each MapCategory call as the category of
        ' categoryRow.
        If GroupCounts(groupIndex) > 0 Then
            For row = firstRow To lastRow
                linkState = 0
                ' Application.DoEvents lets the Windows Forms message loop run during these long
                ' scans.
                Application.DoEvents()
                If assigned(groupIndex, row) And (owners(groupIndex, row) = groupIndex) And (InStr(1, labels(groupIndex, row), StringTable.GetString(1771174617), vbBinaryCompare) = 0) Then
                    categoryRow = row
                    MapCategory(categoryMode, prefixMode, categoryRow, rowCategory, codes)
                    baseCategory = rowCategory
                    For other = row + 1 To lastRow
                        ' Rows outside the group are stepped over without ending the scan. The
                        ' first member row at the same or a shallower level ends it.
                        If owners(groupIndex, other) = groupIndex Then
                            If levels(other) <= levels(row) Then
                                Exit For
                            End If
                            If amounts(groupIndex, other) <> 0.0# And assigned(groupIndex, other) = 0 And subtotals(groupIndex, other) = 0 Then
                                categoryRow = other
                                MapCategory(categoryMode, prefixMode, categoryRow, rowCategory, codes)
                                If rowCategory = baseCategory Then
                                    assigned(groupIndex, row) = 0
                                    totals(groupIndex, row) = 0.0#
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        ReDim excluded(lastRow)
        ' In prefix mode with TreeMode 0, each member parent that has children and a real amount
        ' is tested for exclusion from the placeholder pass. Descendants here are the following
        ' rows whose code contains the parent's code; the run ends at the first row that does not.
        ' The test goes on only when some descendant has a real amount and the parent's own amount
        ' is under a tenth of the run's sum.
        If prefixMode And (TreeMode = 0) Then
            For row = firstRow To lastRow
                linkState = 0
                Application.DoEvents()
                If owners(groupIndex, row) = groupIndex And childLists(row) <> String.Empty And Abs(amounts(groupIndex, row)) > 0.00001 Then
                    hasChildren = 0
                    For other = row + 1 To lastRow
                        If InStr(1, codes(other), codes(row), vbBinaryCompare) = 0 Then Exit For
                        If Abs(amounts(groupIndex, other)) > 0.00001 Then
                            hasChildren = 1
                            Exit For
                        End If
                    Next
                    childSum = 0.0#
                    If hasChildren <> 0 Then
                        ' The sum starts with the parent itself. For example, a parent of 5 with
                        ' descendants of 40 and 55 gives childSum 100; 5 is below 10, so the
                        ' exclusion tests below run.
                        For other = row To lastRow
                            If InStr(1, codes(other), codes(row), vbBinaryCompare) = 0 Then Exit For
                            If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                childSum = childSum + amounts(groupIndex, other)
                            End If
                        Next
                        If amounts(groupIndex, row) < childSum * 0.1 Then
                            ' hasLarge becomes 1 in three cases: a descendant's absolute amount
                            ' exceeds threshold, a descendant has a nonzero CodeTable entry, or a
                            ' child listed after this row heads a code run whose real amounts sum
                            ' above threshold. A parent with hasLarge set and a code longer than
                            ' two characters is excluded.
                            hasLarge = 0
                            For other = row + 1 To lastRow
                                If InStr(1, codes(other), codes(row), vbBinaryCompare) = 0 Then Exit For
                                If Abs(amounts(groupIndex, other)) > threshold Then
                                    hasLarge = 1
                                    Exit For
                                End If
                            Next
                            If hasLarge = 0 Then
                                For other = row + 1 To lastRow
                                    If InStr(1, codes(other), codes(row), vbBinaryCompare) = 0 Then Exit For
                                    If CodeTable(groupIndex, other) <> 0 Then
                                        hasLarge = 1
                                        Exit For
                                    End If
                                Next
                            End If
                            If hasLarge = 0 Then
                                childList = childLists(row)
                                delimiter = StringTable.GetString(1771146998)
                                ' SplitParts is module-level. Each part of the child list, split
                                ' on the StringTable 1771146998 delimiter, becomes a row number
                                ' through ParseNumber, and only rows after the parent are summed.
                                SplitParts = Split(childList, delimiter)
                                For part = LBound(SplitParts) To UBound(SplitParts)
                                    linkedSum = 0.0#
                                    linkedRow = CInt(ParseNumber(SplitParts(part)))
                                    If linkedRow > row Then
                                        For other = linkedRow To lastRow
                                            If InStr(1, codes(other), codes(linkedRow), vbBinaryCompare) = 0 Then Exit For
                                            If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                                linkedSum = linkedSum + amounts(groupIndex, other)
                                            End If
                                        Next
                                        If linkedSum > threshold Then
                                            hasLarge = 1
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                            If hasLarge <> 0 Then
                                If Len(codes(row)) > 2 Then
                                    excluded(row) = row
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' In the placeholder pass, a member parent with children, a real amount and no link gives
        ' the marker 0.00001 to descendant leaves (empty childLists) whose amount is exactly zero.
        ' It also moves those leaves into the parent's owner group, even if they belonged to
        ' another group. Nothing is spread when a named deeper row in the scanned range has
        ' CodeTable 2. The TreeMode 0 and TreeMode 1 branches are the same, except that TreeMode 0
        ' also honours excluded.
        For row = firstRow To lastRow
            linkState = 0
            Application.DoEvents()
            If TreeMode = 0 Then
                If owners(groupIndex, row) = groupIndex And childLists(row) <> String.Empty And Abs(amounts(groupIndex, row)) > 0.00001 And LinkTable(groupIndex, row) = 0 And excluded(row) = 0 Then
                    hasType2 = 0
                    For other = row + 1 To lastRow
                        ' The descendant range ends at the first named row at the same or a
                        ' shallower level; blank-code rows never end it. The CodeTable-2 check
                        ' also stops at a row of another group that has children.
                        If levels(other) <= levels(row) And codes(other) <> String.Empty Then Exit For
                        If owners(groupIndex, other) <> groupIndex And childLists(other) <> String.Empty Then Exit For
                        If levels(other) > levels(row) And codes(other) <> String.Empty Then
                            If CodeTable(groupIndex, other) = 2 Then
                                hasType2 = 1
                            End If
                        End If
                    Next
                    If hasType2 = 0 Then
                        For other = row + 1 To lastRow
                            If levels(other) <= levels(row) And codes(other) <> String.Empty Then Exit For
                            If childLists(other) = String.Empty Then
                                If amounts(groupIndex, other) = 0.0# Then
                                    amounts(groupIndex, other) = 0.00001
                                    owners(groupIndex, other) = owners(groupIndex, row)
                                End If
                            Else
                                ' A descendant parent that already holds +0.00001 passes the
                                ' marker on to its own zero leaves. One holding -0.00001 instead
                                ' takes +0.00001 back from its leaves and sets them to 0.
                                If amounts(groupIndex, other) = 0.00001 Then
                                    For inner = other + 1 To lastRow
                                        If levels(inner) <= levels(other) And codes(inner) <> String.Empty Then Exit For
                                        If childLists(inner) = String.Empty Then
                                            If amounts(groupIndex, inner) = 0.0# Then
                                                amounts(groupIndex, inner) = 0.00001
                                                owners(groupIndex, inner) = owners(groupIndex, row)
                                            End If
                                        End If
                                    Next
                                End If
                                If amounts(groupIndex, other) = -0.00001 Then
                                    For inner = other + 1 To lastRow
                                        If levels(inner) <= levels(other) And codes(inner) <> String.Empty Then Exit For
                                        If childLists(inner) = String.Empty Then
                                            If amounts(groupIndex, inner) = 0.00001 Then
                                                amounts(groupIndex, inner) = 0.0#
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            ElseIf TreeMode = 1 Then
                If owners(groupIndex, row) = groupIndex And childLists(row) <> String.Empty And Abs(amounts(groupIndex, row)) > 0.00001 And LinkTable(groupIndex, row) = 0 Then
                    hasType2 = 0
                    For other = row + 1 To lastRow
                        If levels(other) <= levels(row) And codes(other) <> String.Empty Then Exit For
                        If owners(groupIndex, other) <> groupIndex And childLists(other) <> String.Empty Then Exit For
                        If levels(other) > levels(row) And codes(other) <> String.Empty Then
                            If CodeTable(groupIndex, other) = 2 Then
                                hasType2 = 1
                            End If
                        End If
                    Next
                    If hasType2 = 0 Then
                        For other = row + 1 To lastRow
                            If levels(other) <= levels(row) And codes(other) <> String.Empty Then Exit For
                            If childLists(other) = String.Empty Then
                                If amounts(groupIndex, other) = 0.0# Then
                                    amounts(groupIndex, other) = 0.00001
                                    owners(groupIndex, other) = owners(groupIndex, row)
                                End If
                            Else
                                If amounts(groupIndex, other) = 0.00001 Then
                                    For inner = other + 1 To lastRow
                                        If levels(inner) <= levels(other) And codes(inner) <> String.Empty Then Exit For
                                        If childLists(inner) = String.Empty Then
                                            If amounts(groupIndex, inner) = 0.0# Then
                                                amounts(groupIndex, inner) = 0.00001
                                                owners(groupIndex, inner) = owners(groupIndex, row)
                                            End If
                                        End If
                                    Next
                                End If
                                If amounts(groupIndex, other) = -0.00001 Then
                                    For inner = other + 1 To lastRow
                                        If levels(inner) <= levels(other) And codes(inner) <> String.Empty Then Exit For
                                        If childLists(inner) = String.Empty Then
                                            If amounts(groupIndex, inner) = 0.00001 Then
                                                amounts(groupIndex, inner) = 0.0#
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
        Erase excluded
        ' categoryCount is the number of categories the single-member pass tries: 11 in category
        ' mode and 12 when AlternateFormat is set, with the later assignment winning. With neither
        ' set it stays 0 and the pass does nothing.
        If categoryMode <> 0 Then
            categoryCount = 11
        End If
        If AlternateFormat <> 0 Then
            categoryCount = 12
        End If
        If prefixMode And fileMode Then
            categoryCount = 15
        End If
        ' prefixMode And fileMode is a bitwise And of two Integers, true when they share a set
        ' bit. In that case the single-member pass is skipped entirely, so the 15 stored above is
        ' not used by it.
        If prefixMode And fileMode Then
            GoTo SkipSingleCategories
        End If
        ' A category that holds exactly one named row and exactly one row with a real amount
        ' counts as a single item. Its rows with a real amount are assigned, totalled and labelled
        ' with their code, whatever their size. Rows are counted across the whole range, not only
        ' group members. For example, a category with one named row of 50 and one blank zero row
        ' gives counts 1 and 1, so the row of 50 is assigned.
        For category = 1 To categoryCount
            amountCount = 0
            namedCount = 0
            For row = firstRow To lastRow
                categoryRow = row
                MapCategory(categoryMode, prefixMode, categoryRow, rowCategory, codes)
                If category = rowCategory Then
                    If codes(row) <> String.Empty Then namedCount = namedCount + 1
                    If Abs(amounts(groupIndex, row)) > 0.00001 Then
                        amountCount = amountCount + 1
                    End If
                End If
            Next
            If (amountCount = 1) And (namedCount = 1) Then
                For row = firstRow To lastRow
                    categoryRow = row
                    MapCategory(categoryMode, prefixMode, categoryRow, rowCategory, codes)
                    If category = rowCategory Then
                        If Abs(amounts(groupIndex, row)) > 0.00001 Then
                            assigned(groupIndex, row) = groupIndex
                            totals(groupIndex, row) = amounts(groupIndex, row)
                            labels(groupIndex, row) = codes(row)
                        End If
                    End If
                Next
            End If
        Next
SkipSingleCategories:
        ' An unassigned, unlinked member row with a real amount below threshold is linked when
        ' three things hold in its descendant range: some row has a real amount, some row carries
        ' the -0.00001 marker, and an assigned, linked or subtotalled row is met. hasAssignedChild
        ' is tested before the range checks, so the row that ends the scan also counts. Because
        ' hasMarker is required, the stored value always ends as -groupIndex.
        If GroupCounts(groupIndex) > 0 Then
            hasAssignedChild = 0
            For row = firstRow To lastRow
                hasChildAmount = 0
                hasMarker = 0
                hasAssignedChild = 0
                If owners(groupIndex, row) = groupIndex And assigned(groupIndex, row) = 0 And LinkTable(groupIndex, row) = 0 Then
                    If Abs(amounts(groupIndex, row)) > 0.00001 Then
                        For other = row + 1 To lastRow
                            If assigned(groupIndex, other) <> 0 Or LinkTable(groupIndex, other) <> 0 Or subtotals(groupIndex, other) <> 0 Then
                                hasAssignedChild = 1
                            End If
                            If owners(groupIndex, other) <> groupIndex Then Exit For
                            If levels(other) <= levels(row) Then Exit For
                            If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                hasChildAmount = 1
                            End If
                            If amounts(groupIndex, other) = -0.00001 Then
                                hasMarker = 1
                            End If
                        Next
                        If hasChildAmount And hasMarker And amounts(groupIndex, row) < threshold And hasAssignedChild Then
                            If row = 2205 Then
                                ConfigFileLoader.ErrorFlag2 = 1
                            End If
                            LinkTable(groupIndex, row) = groupIndex
                            If hasMarker = 1 Then
                                LinkTable(groupIndex, row) = -groupIndex
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' The rollup runs from the deepest level up to 0, so each child adds its total into its
        ' parent's totals before the parent's own level is examined. Only member rows that are
        ' unassigned, not subtotals and not yet folded take part.
        For level = maxLevels(groupIndex) To 0 Step -1
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And levels(row) = level Then
                    If assigned(groupIndex, row) = 0 And subtotals(groupIndex, row) = 0 And parents(row) = 0 Then
                        If amounts(groupIndex, row) <> 0.0# Or totals(groupIndex, row) <> 0.0# Then
                            ' rowTotal combines the row's own amount with what children have added
                            ' into totals. Amount 20 with totals 300 gives 320, while a marker
                            ' amount of 0.00001 with totals 300 gives just 300, since markers are
                            ' not real amounts. When only one of the two is nonzero, that one is
                            ' used.
                            If amounts(groupIndex, row) <> 0.0# And totals(groupIndex, row) <> 0.0# Then
                                If Abs(amounts(groupIndex, row)) > 0.00001 Then
                                    rowTotal = amounts(groupIndex, row) + totals(groupIndex, row)
                                Else
                                    rowTotal = totals(groupIndex, row)
                                End If
                            Else
                                If amounts(groupIndex, row) <> 0.0# Then
                                    rowTotal = amounts(groupIndex, row)
                                End If
                                If totals(groupIndex, row) <> 0.0# Then
                                    rowTotal = totals(groupIndex, row)
                                End If
                            End If
                        Else
                            rowTotal = 0.0#
                        End If
                        ' Zero and the exact negative marker are skipped. A positive 0.00001 on
                        ' its own still reaches the tests below.
                        If rowTotal <> 0.0# And rowTotal <> -0.00001 Then
                            ' A total at or above threshold makes the row a subtotal. A linked row
                            ' qualifies only if its children raised it above its own amount:
                            ' amount 80 with nothing added gives rowTotal 80, which is not above
                            ' 80, so the row stays as it is.
                            If rowTotal >= threshold Then
                                applyTotal = 0
                                If LinkTable(groupIndex, row) <> 0 Then
                                    If rowTotal > amounts(groupIndex, row) Then
                                        applyTotal = 1
                                    End If
                                Else
                                    applyTotal = 1
                                End If
                                If applyTotal <> 0 Then
                                    subtotals(groupIndex, row) = groupIndex
                                    totals(groupIndex, row) = rowTotal
                                    ApplyCrossLinks(groupIndex, levels, row, crossIndex, other, firstRow, linkState, owners, amounts, assigned, subtotals, threshold, codes)
                                End If
                            ElseIf topCount > 1 And levels(row) = 0 Then
                                subtotals(groupIndex, row) = groupIndex
                                totals(groupIndex, row) = rowTotal
                                ApplyCrossLinks(groupIndex, levels, row, crossIndex, other, firstRow, linkState, owners, amounts, assigned, subtotals, threshold, codes)
                            ElseIf topCount = 1 And levels(row) = 0 And Abs(amounts(groupIndex, row)) > 0.0# Then
                                subtotals(groupIndex, row) = groupIndex
                                totals(groupIndex, row) = rowTotal
                                ApplyCrossLinks(groupIndex, levels, row, crossIndex, other, firstRow, linkState, owners, amounts, assigned, subtotals, threshold, codes)
                            Else
                                ' Otherwise the row folds into the nearest earlier row whose
                                ' childLists contains its number. A placeholder total of ±0.00001
                                ' adds nothing, and a linked row adds only the part that came from
                                ' its children (rowTotal minus its amount). Only unlinked rows
                                ' record the parent in parents. For example, with threshold 100,
                                ' leaves of 40 and 70 fold into their parent, whose totals become
                                ' 110; at its own level the parent then becomes a subtotal of 110.
                                For other = row - 1 To firstRow Step -1
                                    If InStr(1, childLists(other), LTrim(Str(row)), vbBinaryCompare) > 0 Then
                                        If Abs(rowTotal) <> 0.00001 Then
                                            If LinkTable(groupIndex, row) <> 0 Then
                                                If Abs(amounts(groupIndex, row)) > 0.00001 And rowTotal <> 0.0# Then
                                                    rowTotal = rowTotal - amounts(groupIndex, row)
                                                End If
                                            End If
                                            totals(groupIndex, other) = totals(groupIndex, other) + rowTotal
                                        End If
                                        If LinkTable(groupIndex, row) = 0 Then
                                            parents(row) = other
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Next
        Next
        ' In prefix mode, a subtotal directly followed by another subtotal absorbs it, unless a
        ' later member row has a code of the second row's length that contains the first row's
        ' code. The second row's total moves to the first, its subtotal is cleared, and rows
        ' folded into it are re-pointed to the first. For example, "10" at 500 followed by "101"
        ' at 200, with no later three-character code containing "10", leaves "10" at 700.
        If prefixMode <> 0 Then
            For row = firstRow To lastRow
                hasMatch = 0
                If owners(groupIndex, row) = groupIndex Then
                    If subtotals(groupIndex, row) = groupIndex Then
                        If subtotals(groupIndex, row + 1) = groupIndex Then
                            currentRow = row
                            nextRow = row + 1
                            siblingLength = Len(codes(nextRow))
                            For other = nextRow + 1 To lastRow
                                If owners(groupIndex, other) = groupIndex Then
                                    ' InStr returns a position, and True And a nonzero position is
                                    ' nonzero, so this acts as a logical test.
                                    If (siblingLength = Len(codes(other))) And InStr(1, codes(other), codes(row), vbBinaryCompare) Then
                                        hasMatch = 1
                                        Exit For
                                    End If
                                End If
                            Next
                            If hasMatch = 0 Then
                                subtotals(groupIndex, nextRow) = 0
                                totals(groupIndex, currentRow) = totals(groupIndex, currentRow) + totals(groupIndex, nextRow)
                                totals(groupIndex, nextRow) = 0.0#
                                For other = nextRow + 1 To lastRow
                                    If owners(groupIndex, other) = groupIndex Then
                                        If parents(other) = nextRow Then
                                            parents(other) = currentRow
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If
            Next
        End If
        ' Member rows whose code is blank or whitespace lose any assignment, subtotal, parent link
        ' and total, so they never show as entries.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If Len(Trim(codes(row))) = 0 Then
                    assigned(groupIndex, row) = 0
                    subtotals(groupIndex, row) = 0
                    parents(row) = 0
                    totals(groupIndex, row) = 0.0#
                End If
            End If
        Next
        ' Folded rows without a label get the code of the first subtotal reached by following
        ' childLists upward. Each round finds the row that lists searchRow; if that row is not a
        ' subtotal, the search moves up to it. Rows with a non-empty childLists and a zero amount,
        ' and CodeTable -1 rows, end the search still unlabelled.
        If GroupCounts(0) <> 0 Then
            For row = firstRow To lastRow
                linkState = 0
                Application.DoEvents()
                If owners(groupIndex, row) = groupIndex Then
                    If parents(row) And labels(groupIndex, row) = String.Empty And assigned(groupIndex, row) = 0 And subtotals(groupIndex, row) = 0 Then
                        done = 0
                        searchRow = row
                        Do
                            For other = searchRow - 1 To firstRow Step -1
                                linkState = 0
                                Application.DoEvents()
                                If InStr(1, childLists(other), LTrim(Str(searchRow)), vbBinaryCompare) > 0 Then
                                    If subtotals(groupIndex, other) <> 0 Then
                                        If childLists(row) <> String.Empty And amounts(groupIndex, row) = 0.0# Then
                                        ElseIf CodeTable(groupIndex, row) <> -1 Then
                                            labels(groupIndex, row) = codes(other)
                                        End If
                                        done = 1
                                        Exit For
                                    End If
                                    searchRow = other
                                    Exit For
                                End If
                                ' These checks set done but do not leave the For, so the Do ends
                                ' only after the For reaches firstRow or finds a listing row. The
                                ' search ends at a named level-0 row, at a search row just after
                                ' firstRow, or, in prefix mode, at a row whose first two code
                                ' characters differ from this row's.
                                If levels(other) = 0 And codes(other) <> String.Empty Then
                                    done = 1
                                End If
                                If searchRow - 1 = firstRow Then
                                    done = 1
                                End If
                                If prefixMode <> 0 Then
                                    If Left(codes(row), 2) <> Left(codes(other), 2) Then
                                        done = 1
                                    End If
                                End If
                            Next
                        Loop Until done Or searchRow - 1 < firstRow + scanOffset
                    End If
                End If
            Next
            ' Folded rows that are still unlabelled receive the StringTable 1771146958 text when
            ' they are leaves or carry a nonzero amount. Later passes recognise such rows by
            ' searching labels for that same text.
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And CodeTable(groupIndex, row) <> -1 Then
                    If parents(row) And labels(groupIndex, row) = String.Empty And GroupCounts(groupIndex) > 0 Then
                        If childLists(row) = String.Empty Then
                            labels(groupIndex, row) = StringTable.GetString(1771146958)
                        ElseIf amounts(groupIndex, row) <> 0.0# Then
                            labels(groupIndex, row) = StringTable.GetString(1771146958)
                        End If
                    End If
                End If
            Next
        End If
        ' With both modes set, the codes listed in a data file are loaded so parents can be
        ' checked against them. SkipFlags(n) = n records each two-digit prefix used in the group;
        ' a code of "0712" gives 7. OpenDataFile opens FileHandle. The second of the two header
        ' lines sets LabelWidth to 12 when it contains the StringTable 1771155682 text, and to 8
        ' otherwise.
        If prefixMode And fileMode Then
            ReDim SkipFlags(15)
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex Then
                    prefixNumber = CInt(Val(Left(codes(row), 2)))
                    SkipFlags(prefixNumber) = prefixNumber
                End If
            Next
            openMode = 2
            OpenDataFile(fileNames, openMode, categoryMode, prefixMode, fileMode)
            codeCount = 0
            If EOF(FileHandle) = False Then
                headerLine = LineInput(FileHandle)
                headerLine = LineInput(FileHandle)
            End If
            If InStr(1, UCase(headerLine), StringTable.GetString(1771155682), vbBinaryCompare) > 0 Then
                LabelWidth = 12
            Else
                LabelWidth = 8
            End If
            ReDim fileCodes(7000)
            ' Lines are read until end of file or until a line contains either terminating text. A
            ' line is kept when its leading two-digit number equals a SkipFlags slot, and its
            ' first LabelWidth characters are stored. fileCodes fills from index 1 with room for
            ' 7000 entries and is trimmed to codeCount afterwards.
            Do
                If EOF(FileHandle) = False Then
                    lineText = LineInput(FileHandle)
                End If
                If (InStr(1, UCase(lineText), StringTable.GetString(1771156404), vbBinaryCompare) > 0) Or (InStr(1, UCase(lineText), StringTable.GetString(1771156356), vbBinaryCompare) > 0) Then
                    Exit Do
                End If
                For slot = 1 To 15
                    If SkipFlags(slot) = Val(Left(lineText, 2)) Then
                        codeCount = codeCount + 1
                        fileCodes(codeCount) = Left(lineText, LabelWidth)
                        Exit For
                    End If
                Next
            Loop Until EOF(FileHandle)
            FileClose(FileHandle)
            ReDim Preserve fileCodes(codeCount)
            ' An active, named member row at level 0, 1 or 2 expects child codes of length 3, 4 or
            ' 6. If the file lists such a child code that starts with the row's code, and no later
            ' active row has exactly that code, the row gets activeFlags 2. For example, row "12"
            ' at level 0 with a file code "123" and no later row "123" gets 2. Tests for
            ' activeFlags = 1 then pass over such rows, while tests for a nonzero value still
            ' include them.
            For row = firstRow To lastRow
                linkState = 0
                Application.DoEvents()
                If (owners(groupIndex, row) = groupIndex) And activeFlags(groupIndex, row) And (levels(row) < 3) And (codes(row) <> String.Empty) Then
                    If levels(row) = 0 Then codeLength = 3
                    If levels(row) = 1 Then codeLength = 4
                    If levels(row) = 2 Then codeLength = 6
                    For other = 1 To UBound(fileCodes)
                        lineCode = Trim(fileCodes(other))
                        If (Left(lineCode, Len(codes(row))) = codes(row)) And (Len(lineCode) = codeLength) Then
                            found = 0
                            For inner = row + 1 To lastRow
                                If (lineCode = Trim(codes(inner))) And activeFlags(groupIndex, inner) Then
                                    found = 1
                                    Exit For
                                End If
                            Next
                            If found = 0 Then activeFlags(groupIndex, row) = 2
                        End If
                    Next
                End If
            Next
            Erase fileCodes
        End If
        ' skipPass is set to 0 just before the test, so the pass depends only on GroupCounts.
        skipPass = 0
        If GroupCounts(groupIndex) > 0 And skipPass = 0 Then
            ' In the label collapse, deepest level first, an active member parent with children
            ' can take over its children's label, and the copies on the children are cleared. The
            ' parent is blocked if it is linked, if any descendant is assigned, subtotalled or
            ' carries -0.00001, or if a listed child fails the tests below. hasOpenLabel records a
            ' listed child that has a label but is neither assigned nor subtotalled.
            For level = maxLevels(groupIndex) To 0 Step -1
                For row = firstRow To lastRow
                    linkState = 0
                    Application.DoEvents()
                    If (owners(groupIndex, row) = groupIndex And levels(row) = level) And activeFlags(groupIndex, row) And (childLists(row) <> String.Empty) Then
                        blocked = 0
                        childLabel = String.Empty
                        hasOpenLabel = 0
                        ReDim childMarks(lastRow)
                        If LinkTable(groupIndex, row) <> 0 Then blocked = 1
                        For other = row + 1 To lastRow
                            If levels(other) <= levels(row) Then Exit For
                            ' Assigned and subtotal values are Integers, so Or is bitwise here.
                            ' The result is nonzero whenever either value is nonzero, including
                            ' -groupIndex.
                            If (assigned(groupIndex, other) Or subtotals(groupIndex, other)) <> 0 Then
                                blocked = 1
                                Exit For
                            End If
                        Next
                        For slot = row + 1 To lastRow
                            If InStr(1, childLists(row), LTrim(Str(slot)), vbBinaryCompare) > 0 Then
                                If labels(groupIndex, slot) <> String.Empty And assigned(groupIndex, slot) = 0 And subtotals(groupIndex, slot) = 0 Then
                                    hasOpenLabel = 1
                                End If
                            End If
                        Next
                        ' A listed child blocks the parent in four cases: it is assigned or
                        ' subtotalled; it has no label; StrictMatch is set and it has a real
                        ' amount; or it has a code longer than eight characters and a real amount,
                        ' with no real amount on any row above it up to its first unrelated
                        ' shallower row. Children that pass are marked in childMarks, and
                        ' childLabel keeps the label of the last one marked.
                        For other = row + 1 To lastRow
                            If InStr(1, childLists(row), LTrim(Str(other)), vbBinaryCompare) > 0 Then
                                If (assigned(groupIndex, other) Or subtotals(groupIndex, other)) <> 0 Then
                                    blocked = 1
                                    Exit For
                                End If
                                If labels(groupIndex, other) = String.Empty Then
                                    blocked = 1
                                    Exit For
                                End If
                                If StrictMatch <> 0 Then
                                    If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                        blocked = 1
                                    End If
                                End If
                                If Len(codes(other)) > 8 And Abs(amounts(groupIndex, other)) > 0.00001 Then
                                    hasAmountAbove = 0
                                    For inner = other - 1 To firstRow Step -1
                                        If InStr(1, codes(other), codes(inner), vbBinaryCompare) = 0 And levels(inner) < levels(other) Then Exit For
                                        If Abs(amounts(groupIndex, inner)) > 0.00001 Then hasAmountAbove = 1
                                    Next
                                    If hasAmountAbove = 0 Then
                                        blocked = 1
                                        Exit For
                                    End If
                                End If
                                If blocked = 0 Then
                                    If groupIndex = 3 And other = 1764 Then ConfigFileLoader.ErrorFlag2 = 1
                                    childMarks(other) = 1
                                    childLabel = labels(groupIndex, other)
                                End If
                            End If
                        Next
                        For other = row + 1 To lastRow
                            If levels(other) <= levels(row) Then Exit For
                            If amounts(groupIndex, other) = -0.00001 Then
                                blocked = 1
                                Exit For
                            End If
                        Next
                        ' If the parent is not blocked, the marked unassigned children lose their
                        ' label. A subtotal parent is then negated to -groupIndex, which later
                        ' passes test with < 0 or = -groupIndex, and an unassigned parent with no
                        ' subtotal takes childLabel. If the parent is blocked but a child had an
                        ' open label, an unassigned parent's own label is cleared.
                        If blocked = 0 Then
                            For other = firstRow To lastRow
                                If (owners(groupIndex, row) = groupIndex) And activeFlags(groupIndex, row) And (childMarks(other) = 1) Then
                                    If assigned(groupIndex, other) = 0 Then
                                        If groupIndex = 3 And other = 1764 Then ConfigFileLoader.ErrorFlag2 = 1
                                        labels(groupIndex, other) = String.Empty
                                    End If
                                End If
                            Next
                            If subtotals(groupIndex, row) <> 0 Then
                                subtotals(groupIndex, row) = -groupIndex
                            ElseIf assigned(groupIndex, row) = 0 Then
                                labels(groupIndex, row) = childLabel
                            End If
                        ElseIf hasOpenLabel <> 0 Then
                            If assigned(groupIndex, row) = 0 Then labels(groupIndex, row) = String.Empty
                        End If
                        ' A positive subtotal is negated when no following row of its run has a
                        ' nonzero amount or a label. In prefix mode the run is the rows whose code
                        ' contains the row's code; otherwise it is the following rows that
                        ' MapCategory puts in the same category.
                        If subtotals(groupIndex, row) > 0 Then
                            hasSibling = 0
                            If categoryMode <> 0 Then
                                categoryRow = row
                                MapCategory(categoryMode, prefixMode, categoryRow, rowCategory, codes)
                                baseCategory = rowCategory
                            End If
                            For other = row + 1 To lastRow
                                If (owners(groupIndex, row) = groupIndex) And activeFlags(groupIndex, row) Then
                                    If prefixMode <> 0 Then
                                        If InStr(1, codes(other), codes(row), vbBinaryCompare) > 0 Then
                                            If amounts(groupIndex, other) <> 0.0# Or labels(groupIndex, other) <> String.Empty Then
                                                hasSibling = 1
                                                Exit For
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    End If
                                    categoryRow = other
                                    MapCategory(categoryMode, prefixMode, categoryRow, rowCategory, codes)
                                    If rowCategory = baseCategory Then
                                        If amounts(groupIndex, other) <> 0.0# Or labels(groupIndex, other) <> String.Empty Then
                                            hasSibling = 1
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                End If
                            Next
                            If hasSibling = 0 Then subtotals(groupIndex, row) = -groupIndex
                        End If
                    End If
                Next
            Next
            Erase childMarks
            ' A positive subtotal with a code longer than two characters is negated unless some
            ' descendant blocks it. A descendant blocks when it is assigned, subtotalled, linked
            ' or carries -0.00001, or when it is a detail row whose amount is zero or that marker.
            ' Descendants are the following named member rows whose code contains this code in
            ' prefix mode, or the deeper ones in category mode; with neither mode set, the scan
            ' runs to lastRow.
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And subtotals(groupIndex, row) = groupIndex And Len(codes(row)) > 2 Then
                    clearAll = 1
                    For other = row + 1 To lastRow
                        If owners(groupIndex, other) = groupIndex And Len(codes(other)) <> 0 Then
                            If prefixMode <> 0 Then
                                If InStr(codes(other), codes(row)) = 0 Then
                                    Exit For
                                End If
                            ElseIf categoryMode <> 0 Then
                                If levels(other) <= levels(row) Then
                                    Exit For
                                End If
                            End If
                            If detailFlags(other) > 0 Then
                                If amounts(groupIndex, other) = -0.00001 Or amounts(groupIndex, other) = 0.0# Then
                                    clearAll = 0
                                    Exit For
                                End If
                            End If
                            If assigned(groupIndex, other) <> 0 Or subtotals(groupIndex, other) <> 0 Or LinkTable(groupIndex, other) <> 0 Or amounts(groupIndex, other) = -0.00001 Then
                                clearAll = 0
                                Exit For
                            End If
                        End If
                    Next
                    If clearAll = 1 Then
                        subtotals(groupIndex, row) = -groupIndex
                    End If
                End If
            Next
        End If
        ' Deepest level first, a labelled active parent with activeFlags exactly 1 loses its label
        ' when it is unassigned and some deeper following row already has a label. The scan ends
        ' at the first named row that is not deeper, or in prefix mode at the first row whose code
        ' does not contain the parent's.
        If GroupCounts(groupIndex) > 0 Then
            For level = maxLevels(groupIndex) To 0 Step -1
                For row = firstRow To lastRow
                    If owners(groupIndex, row) = groupIndex And levels(row) = level And activeFlags(groupIndex, row) = 1 And labels(groupIndex, row) <> String.Empty And childLists(row) <> String.Empty Then
                        For other = row + 1 To lastRow
                            If prefixMode <> 0 Then
                                If InStr(1, codes(other), codes(row), vbBinaryCompare) = 0 Then Exit For
                            End If
                            If levels(other) > levels(row) Then
                                If labels(groupIndex, other) <> String.Empty Then
                                    If assigned(groupIndex, row) = 0 Then
                                        labels(groupIndex, row) = String.Empty
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                Else
                                    Continue For
                                End If
                            End If
                            If codes(other) <> String.Empty Then Exit For
                        Next
                    End If
                Next
            Next
        End If
        ' In prefix mode, consider a labelled parent whose label does not end with the StringTable
        ' 1771146887 suffix. Each descendant label that also lacks the suffix is handled: if that
        ' descendant has a positive real amount it gets the suffix, otherwise the parent's label
        ' gets it once. The parent test runs once, before the scan, so descendants are still
        ' handled after the parent gains the suffix.
        If prefixMode <> 0 Then
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And childLists(row) <> String.Empty And labels(groupIndex, row) <> String.Empty Then
                    If Right(labels(groupIndex, row), 1) <> StringTable.GetString(1771146887) Then
                        For other = row + 1 To lastRow
                            If InStr(1, codes(other), codes(row), vbBinaryCompare) = 0 Then Exit For
                            If Len(labels(groupIndex, other)) <> 0 And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) Then
                                If amounts(groupIndex, other) > 0.00001 Then
                                    labels(groupIndex, other) = labels(groupIndex, other) & StringTable.GetString(1771146887)
                                ElseIf Right(labels(groupIndex, row), 1) <> StringTable.GetString(1771146887) Then
                                    labels(groupIndex, row) = labels(groupIndex, row) & StringTable.GetString(1771146887)
                                End If
                            End If
                        Next
                    End If
                End If
            Next
        End If
        ' Totals survive only on subtotal rows, assigned rows and rows whose label contains the
        ' 1771146958 text. A group with GroupCounts 0 keeps no labels at all.
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex Then
                If totals(groupIndex, row) <> 0.0# And subtotals(groupIndex, row) = 0 And assigned(groupIndex, row) = 0 And InStr(1, labels(groupIndex, row), StringTable.GetString(1771146958), vbBinaryCompare) = 0 Then
                    totals(groupIndex, row) = 0.0#
                End If
                If GroupCounts(groupIndex) = 0 And labels(groupIndex, row) <> String.Empty Then
                    labels(groupIndex, row) = String.Empty
                End If
            End If
        Next
        ' A member row with a real amount, an empty label and a recorded parent is labelled after
        ' the parent it was folded into. If the parent total is positive, notes(9) is set and the
        ' label is the parent's code plus the 1771146887 suffix. When the parent itself holds the
        ' 1771146958 text, ScanBackForBreak decides: scanResult 1 keeps the code-plus-suffix form,
        ' which is skipped for placeholder amounts, and any other result gives the 1771146974
        ' text.
        For row = firstRow To lastRow
            linkState = 0
            Application.DoEvents()
            If owners(groupIndex, row) = groupIndex Then
                If Abs(amounts(groupIndex, row)) > 0.00001 And Not subtotals(groupIndex, row) And labels(groupIndex, row) = String.Empty And parents(row) <> 0 Then
                    If totals(groupIndex, parents(row)) > 0.0# Then
                        notes(9) = 1
                        If InStr(1, labels(groupIndex, parents(row)), StringTable.GetString(1771146958), vbBinaryCompare) > 0 Then
                            scanRow = row
                            ScanBackForBreak(scanResult, scanRow, searchRow, subtotals, groupIndex, categoryMode, scanOffset, firstRow, childLists, levels, codes, prefixMode)
                            If scanResult = 1 Then
                                If amounts(groupIndex, row) <> 0.00001 Then
                                    labels(groupIndex, row) = codes(parents(row)) & StringTable.GetString(1771146887)
                                End If
                            Else
                                labels(groupIndex, row) = StringTable.GetString(1771146974)
                            End If
                        Else
                            labels(groupIndex, row) = codes(parents(row)) & StringTable.GetString(1771146887)
                        End If
                    Else
                        ' When the direct parent has no positive total, the search climbs the
                        ' childLists links to the first listing row with a nonzero total and
                        ' labels the row after it in the same way. It also stops at a named
                        ' level-0 row. scanCount caps at 10000 the rounds that restart from just
                        ' after firstRow, so the Do always ends.
                        done = 0
                        searchRow = row
                        scanCount = 0
                        Do
                            For other = searchRow - 1 To firstRow Step -1
                                If InStr(1, childLists(other), LTrim(Str(searchRow)), vbBinaryCompare) > 0 Then
                                    If totals(groupIndex, other) <> 0.0# Then
                                        notes(9) = 1
                                        done = 1
                                        If InStr(1, labels(groupIndex, other), StringTable.GetString(1771146958), vbBinaryCompare) > 0 Then
                                            scanRow = row
                                            ScanBackForBreak(scanResult, scanRow, searchRow, subtotals, groupIndex, categoryMode, scanOffset, firstRow, childLists, levels, codes, prefixMode)
                                            If scanResult = 1 Then
                                                labels(groupIndex, row) = codes(other) & StringTable.GetString(1771146887)
                                                Exit For
                                            End If
                                            labels(groupIndex, row) = StringTable.GetString(1771146974)
                                            Exit For
                                        End If
                                        labels(groupIndex, row) = codes(other) & StringTable.GetString(1771146887)
                                        Exit For
                                    End If
                                    searchRow = other
                                    Exit For
                                End If
                                If levels(other) = 0 And codes(other) <> String.Empty Then done = 1 : Exit For
                            Next
                            ' When the For runs to its end without Exit For, other is left at
                            ' firstRow - 1, which marks the search as finished.
                            If other < firstRow Then done = 1
                            If searchRow - 1 = firstRow Then scanCount += 1
                        Loop Until done Or searchRow - 1 < firstRow Or scanCount >= 10000
                        ' A parent row that is still unlabelled takes the 1771146974 text when a
                        ' deeper following row holds the 1771146958 text. The scan ends at the
                        ' first named row that is not deeper.
                        If labels(groupIndex, row) = String.Empty And childLists(row) <> String.Empty Then
                            For other = row + 1 To lastRow
                                If levels(other) > levels(row) Then
                                    If labels(groupIndex, other) = StringTable.GetString(1771146958) Then
                                        labels(groupIndex, row) = StringTable.GetString(1771146974)
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                End If
                                If codes(other) <> String.Empty Then Exit For
                            Next
                        End If
                    End If
                End If
            End If
        Next
        ' In prefix mode, scanning from the bottom up, some rows start a climb through their
        ' ancestors: those deeper than both neighbours, whose code contains the code of the row
        ' above, and which have no real amount. linkRow takes each ancestor reached while the
        ' row's CodeTable is 0. The climb stops at a code of three characters or fewer, at a real
        ' amount, at a row not deeper than the one above it, at a code not containing the one
        ' above, or when the code above the ancestor is contained in the next row's code.
        If prefixMode <> 0 Then
            linkRow = 0
            For row = lastRow - 1 To firstRow + 2 Step -1
                If owners(groupIndex, row) = groupIndex Then
                    If (levels(row - 1) < levels(row) And levels(row + 1) < levels(row)) And InStr(codes(row), codes(row - 1)) And Abs(amounts(groupIndex, row)) <= 0.00001 Then
                        For other = row - 1 To firstRow Step -1
                            If Len(codes(other)) <= 3 Then Exit For
                            If CodeTable(groupIndex, row) = 0 Then linkRow = other
                            If Abs(amounts(groupIndex, other)) > 0.00001 Then Exit For
                            If levels(other - 1) >= levels(other) Then Exit For
                            If InStr(codes(other), codes(other - 1)) = 0 Then Exit For
                            If InStr(codes(row + 1), codes(other - 1)) > 0 Then Exit For
                        Next
                        ' The ancestor reached is flagged in LinkedMatrix and row jumps to it.
                        ' Assigning the For variable in Visual Basic changes where the loop
                        ' continues, so the rows in between are not revisited.
                        If linkRow > 0 Then
                            LinkedMatrix(groupIndex, linkRow) = 1
                            row = linkRow
                            linkRow = 0
                        End If
                    End If
                End If
            Next
        End If
        ' In prefix mode, a row labelled with the 1771146974 text and not flagged in LinkedMatrix
        ' becomes linked to this group when its descendants include an assigned or subtotalled row
        ' but no detail. hasDetail is set when the first active named following row is already
        ' outside the code run, or when a descendant has a positive ItemValues entry.
        If prefixMode <> 0 Then
            For row = firstRow To lastRow
                If labels(groupIndex, row) = StringTable.GetString(1771146974) And LinkedMatrix(groupIndex, row) = 0 Then
                    hasDetail = 0
                    For other = row + 1 To lastRow
                        If activeFlags(groupIndex, other) <> 0 And Len(codes(other)) Then
                            If InStr(codes(other), codes(row)) = 0 Then
                                If other = row + 1 Then
                                    hasDetail = 1
                                    Exit For
                                Else
                                    Exit For
                                End If
                            End If
                            If ItemValues(other) > 0.0F Then
                                hasDetail = 1
                            End If
                        End If
                    Next
                    hasAssigned = 0
                    For other = row + 1 To lastRow
                        If activeFlags(groupIndex, other) <> 0 And Len(codes(other)) Then
                            If InStr(codes(other), codes(row)) = 0 Then
                                Exit For
                            End If
                            If assigned(groupIndex, other) <> 0 Or subtotals(groupIndex, other) <> 0 Then
                                hasAssigned = 1
                                Exit For
                            End If
                            If ItemValues(other) > 0.0F Then
                                hasDetail = 1
                            End If
                        End If
                    Next
                    If hasDetail = 0 And hasAssigned = 1 Then LinkTable(groupIndex, row) = groupIndex
                End If
            Next
        End If
        ' In category mode, for rows 135 down to 114 whose label is non-empty and lacks the
        ' 1771146887 suffix, the label of row 136 is cut just before its first occurrence of that
        ' suffix text.
        If categoryMode <> 0 Then
            For row = 135 To 114 Step -1
                If Len(labels(groupIndex, row)) <> 0 Then
                    markerPos = InStr(1, labels(groupIndex, row), StringTable.GetString(1771146887), vbBinaryCompare)
                    If markerPos = 0 Then
                        If InStr(1, labels(groupIndex, 136), StringTable.GetString(1771146887), vbBinaryCompare) > 0 Then
                            labels(groupIndex, 136) = Left(labels(groupIndex, 136), InStr(1, labels(groupIndex, 136), StringTable.GetString(1771146887), vbBinaryCompare) - 1)
                        End If
                    End If
                End If
            Next
        End If
        totalSum = 0.0#
        amountSum = 0.0#
        For row = firstRow To lastRow
            If owners(groupIndex, row) = groupIndex And totals(groupIndex, row) > 1.0# Then
                totalSum = totalSum + totals(groupIndex, row)
            End If
            If Abs(amounts(groupIndex, row)) > 0.00001 And owners(groupIndex, row) = groupIndex Then
                amountSum = amountSum + amounts(groupIndex, row)
            End If
        Next
        ' Linked member rows are finalised here. Each gets its code plus the 1771174617 text, and
        ' notes(13) is set. A linked row that is not a subtotal is assigned with its own amount; a
        ' negative amount switches the label to code plus the 1771146785 text and sets notes(17).
        ' A linked subtotal whose total differs from its amount keeps only the children's share
        ' (total minus amount) and sets notes(14). A linked subtotal whose total equals its amount
        ' is unlinked again but keeps the new label.
        If GroupCounts(groupIndex) > 0 Then
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex Then
                    If LinkTable(groupIndex, row) <> 0 Then
                        labels(groupIndex, row) = codes(row) & StringTable.GetString(1771174617)
                        notes(13) = 1
                        If subtotals(groupIndex, row) = 0 Then
                            assigned(groupIndex, row) = groupIndex
                            totals(groupIndex, row) = amounts(groupIndex, row)
                            If amounts(groupIndex, row) < 0.0# Then
                                labels(groupIndex, row) = codes(row) & StringTable.GetString(1771146785)
                                notes(17) = 1
                            End If
                        ElseIf totals(groupIndex, row) <> amounts(groupIndex, row) Then
                            totals(groupIndex, row) = totals(groupIndex, row) - amounts(groupIndex, row)
                            notes(14) = 1
                        Else
                            LinkTable(groupIndex, row) = 0
                        End If
                    ElseIf subtotals(groupIndex, row) > 0 And totals(groupIndex, row) = amounts(groupIndex, row) And totals(groupIndex, row) >= threshold Then
                        hasChildLabel = 0
                        For other = row + 1 To lastRow
                            If labels(groupIndex, other) = codes(row) Then
                                If prefixMode <> 0 Then
                                    If InStr(codes(other), codes(row)) = 0 Then
                                        Exit For
                                    End If
                                    hasChildLabel = 1
                                    Exit For
                                End If
                                If categoryMode <> 0 Then
                                    If levels(other) <= levels(row) Then
                                        Exit For
                                    End If
                                    hasChildLabel = 1
                                    Exit For
                                End If
                            End If
                        Next
                        If hasChildLabel = 0 Then
                            LinkTable(groupIndex, row) = groupIndex
                            subtotals(groupIndex, row) = 0
                            assigned(groupIndex, row) = groupIndex
                            labels(groupIndex, row) = codes(row) & StringTable.GetString(1771174617)
                            notes(13) = 1
                        End If
                    End If
                End If
            Next
        End If
        ' The following passes run only when GroupCounts(0) and HasGroups are both nonzero. They
        ' trim and spread the 1771146887 suffix over code runs, collapse child labels onto
        ' parents, reset markers, move items between the module matrices and reconcile totals.
        If GroupCounts(0) <> 0 And HasGroups <> 0 Then
            Dim groupEnd As Integer = 0
            Dim canTrim As Integer = 0
            Dim hasParentSubtotal As Integer = 0
            Dim skipTo As Integer
            Dim unmatched As Integer
            Dim applyMove As Integer
            Dim labelText As String
            Dim labelKey As String
            Dim matchRow As Integer
            Dim matchCount As Integer
            Dim cleanLabel As String
            Dim hasAmount As Integer
            Dim hasMarkerAmount As Integer
            ' A label ending with the 1771146887 suffix loses that last character when nothing in
            ' the row's code run stands against it. Anything below blocks the trim if it is
            ' assigned here, linked, at or above threshold, negative, has a negative CodeTable
            ' entry, or is a detail row with zero amount. So does a labelled ancestor whose label
            ' ends with neither the suffix nor the 1771174617 text, a run holding only marker
            ' amounts, or an enclosing negated subtotal.
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And Len(labels(groupIndex, row)) > 0 Then
                    groupEnd = 0
                    If Right(labels(groupIndex, row), 1) = StringTable.GetString(1771146887) Then
                        For other = row + 1 To lastRow
                            If activeFlags(groupIndex, other) <> 0 And Len(codes(other)) Then
                                If InStr(codes(other), codes(row)) = 0 Then Exit For
                                ' GoTo NextTrimRow jumps to the Next, dropping the row at once
                                ' when a descendant is already assigned to this group.
                                If assigned(groupIndex, other) = groupIndex Then GoTo NextTrimRow
                            End If
                        Next
                        canTrim = 1
                        For other = row + 1 To lastRow
                            If activeFlags(groupIndex, other) <> 0 And Len(codes(other)) Then
                                If InStr(codes(other), codes(row)) = 0 Then
                                    groupEnd = other
                                    Exit For
                                End If
                                If LinkTable(groupIndex, other) <> 0 Then
                                    canTrim = 0
                                    Exit For
                                End If
                                If amounts(groupIndex, other) >= threshold Then
                                    canTrim = 0
                                    Exit For
                                End If
                                If amounts(groupIndex, other) < 0.0# Then
                                    canTrim = 0
                                    Exit For
                                End If
                                If CodeTable(groupIndex, other) < 0 Then
                                    canTrim = 0
                                    Exit For
                                End If
                                If detailFlags(other) > 0 And amounts(groupIndex, other) = 0.0# Then
                                    canTrim = 0
                                    Exit For
                                End If
                            End If
                        Next
                        If canTrim <> 0 Then
                            For other = row - 1 To firstRow Step -1
                                If activeFlags(groupIndex, other) <> 0 And Len(codes(other)) Then
                                    If Len(codes(other)) < Len(codes(row)) Then
                                        If InStr(codes(row), codes(other)) = 0 Then Exit For
                                        If Len(labels(groupIndex, other)) <> 0 Then
                                            If Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771174617) Then
                                                canTrim = 0
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        If canTrim <> 0 Then
                            hasAmount = 0
                            hasMarkerAmount = 0
                            For other = row + 1 To lastRow
                                If activeFlags(groupIndex, other) <> 0 And Len(codes(other)) Then
                                    If InStr(codes(other), codes(row)) = 0 Then Exit For
                                    If Abs(amounts(groupIndex, other)) > 0.00001 Then
                                        hasAmount = 1
                                    End If
                                    If Abs(amounts(groupIndex, other)) = 0.00001 Then
                                        hasMarkerAmount = 1
                                    End If
                                End If
                            Next
                            ' Descendants that hold only ±0.00001 markers and no real amount keep
                            ' the suffix in place.
                            If hasAmount = 0 And hasMarkerAmount = 1 Then
                                canTrim = 0
                            End If
                        End If
                        If canTrim = 1 Then
                            ' Only the nearest negated subtotal above is consulted. If this row's
                            ' code contains that subtotal's code, the suffix stays; otherwise the
                            ' search simply ends.
                            hasParentSubtotal = 0
                            For other = row - 1 To firstRow Step -1
                                If owners(groupIndex, other) = groupIndex And Len(codes(other)) > 0 Then
                                    If subtotals(groupIndex, other) < 0 Then
                                        If InStr(codes(row), codes(other)) > 0 Then
                                            hasParentSubtotal = 1
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            If hasParentSubtotal = 0 Then
                                labels(groupIndex, row) = Left(labels(groupIndex, row), Len(labels(groupIndex, row)) - 1)
                            End If
                        End If
                        ' groupEnd is the first row past the code run. When it is 1001 or higher,
                        ' the loop continues at groupEnd, skipping the rest of the run.
                        If groupEnd >= 1001 Then
                            row = groupEnd - 1
                        End If
                    End If
                End If
NextTrimRow:
            Next
            ' A plain label here is one that ends with neither the 1771146887 suffix nor the
            ' 1771174617 text. Take an unassigned, unlinked, non-subtotal row with a plain label.
            ' Descendants in its code run with plain labels, real amounts and no assignment get
            ' the suffix. The row's own suffixed label is dropped when the row has no real amount.
            ' Plain, unlinked, non-subtotal descendant labels identical to the row's are cleared.
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And Len(labels(groupIndex, row)) > 0 Then
                    If Right(labels(groupIndex, row), 1) <> StringTable.GetString(1771146887) And Right(labels(groupIndex, row), 1) <> StringTable.GetString(1771174617) And LinkTable(groupIndex, row) = 0 And assigned(groupIndex, row) = 0 And subtotals(groupIndex, row) = 0 Then
                        For other = row + 1 To lastRow
                            If InStr(codes(other), codes(row)) = 0 Then
                                Exit For
                            End If
                            If owners(groupIndex, other) = groupIndex And Len(labels(groupIndex, other)) > 0 Then
                                If Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771174617) Then
                                    If Abs(amounts(groupIndex, other)) > 0.00001 And assigned(groupIndex, other) = 0 Then
                                        labels(groupIndex, other) = labels(groupIndex, other) & StringTable.GetString(1771146887)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    If Abs(amounts(groupIndex, row)) <= 0.00001 And Right(labels(groupIndex, row), 1) = StringTable.GetString(1771146887) Then
                        labels(groupIndex, row) = String.Empty
                    End If
                    For other = row + 1 To lastRow
                        If InStr(codes(other), codes(row)) = 0 Then
                            Exit For
                        End If
                        If Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771174617) And LinkTable(groupIndex, other) = 0 And assigned(groupIndex, row) = 0 And subtotals(groupIndex, other) = 0 Then
                            If labels(groupIndex, other) = labels(groupIndex, row) Then
                                labels(groupIndex, other) = String.Empty
                            End If
                        End If
                    Next
                End If
                ' Below an unlabelled negated subtotal, plain descendant labels get the suffix
                ' when the amount is real and the row is unassigned. They are cleared when the
                ' amount is exactly 0.00001 or 0.
                If owners(groupIndex, row) = groupIndex And Len(labels(groupIndex, row)) = 0 And subtotals(groupIndex, row) = -groupIndex Then
                    For other = row + 1 To lastRow
                        If InStr(codes(other), codes(row)) = 0 Then
                            Exit For
                        End If
                        If owners(groupIndex, other) = groupIndex And Len(labels(groupIndex, other)) > 0 Then
                            If Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771174617) Then
                                If Abs(amounts(groupIndex, other)) > 0.00001 And assigned(groupIndex, other) = 0 Then
                                    labels(groupIndex, other) = labels(groupIndex, other) & StringTable.GetString(1771146887)
                                End If
                                If amounts(groupIndex, other) = 0.00001 Then
                                    labels(groupIndex, other) = String.Empty
                                End If
                                If amounts(groupIndex, other) = 0.0# Then
                                    labels(groupIndex, other) = String.Empty
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' Each member row with a code longer than two characters that is unlabelled and has
            ' children takes the label its descendants share. This is skipped when a
            ' negated-subtotal ancestor or a plainly labelled ancestor already covers the row.
            ' skipTo then holds the last row of the run that was handled or passed over, and the
            ' loop resumes after it.
            skipTo = 0
            For row = firstRow To lastRow
                If row = 2318 Then
                    ConfigFileLoader.ErrorFlag2 = 1
                End If
                skipTo = 0
                If owners(groupIndex, row) = groupIndex And activeFlags(groupIndex, row) <> 0 And Len(codes(row)) > 2 Then
                    ' The whole run of a negated subtotal is skipped: skipTo is the row before the
                    ' first row whose code does not contain this code.
                    If subtotals(groupIndex, row) = -groupIndex Then
                        For other = row + 1 To lastRow
                            If InStr(codes(other), codes(row)) = 0 Then
                                skipTo = other - 1
                                GoTo NextSkipRow
                            End If
                        Next
                    End If
                    If Len(childLists(row)) > 0 And Len(labels(groupIndex, row)) = 0 And assigned(groupIndex, row) = 0 And LinkTable(groupIndex, row) = 0 And subtotals(groupIndex, row) = 0 Then
                        ' The climb stops at a row of another group, at a shallower row outside
                        ' this code, and at an assigned, linked, subtotalled or -0.00001 row. A
                        ' covering ancestor makes the loop jump past that ancestor's run.
                        For other = row - 1 To firstRow Step -1
                            If owners(groupIndex, other) <> groupIndex Then Exit For
                            If owners(groupIndex, other) = groupIndex And activeFlags(groupIndex, other) <> 0 Then
                                If levels(other) < levels(row) And InStr(codes(row), codes(other)) = 0 Then Exit For
                                If subtotals(groupIndex, other) = -groupIndex Then
                                    If InStr(codes(row), codes(other)) <> 0 Then
                                        For inner = other + 1 To lastRow
                                            If InStr(codes(inner), codes(other)) = 0 Then
                                                skipTo = inner - 1
                                                GoTo NextSkipRow
                                            End If
                                        Next
                                    End If
                                End If
                                If assigned(groupIndex, other) <> 0 Or LinkTable(groupIndex, other) <> 0 Or subtotals(groupIndex, other) <> 0 Or amounts(groupIndex, other) = -0.00001 Then Exit For
                                If levels(other) < levels(row) And Len(labels(groupIndex, other)) > 0 And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) Then
                                    For inner = other + 1 To lastRow
                                        If InStr(codes(inner), codes(other)) = 0 Then
                                            skipTo = inner - 1
                                            GoTo NextSkipRow
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        blocked = 0
                        childLabel = String.Empty
                        skipTo = 0
                        ' A descendant blocks the collapse when it is assigned, linked or
                        ' subtotalled, when it carries -0.00001, or when it is a detail row whose
                        ' amount is neither real nor exactly 0.00001. childLabel keeps the last
                        ' descendant label seen, without its trailing suffix.
                        For other = row + 1 To lastRow
                            If InStr(codes(other), codes(row)) = 0 Then Exit For
                            If assigned(groupIndex, other) <> 0 Or LinkTable(groupIndex, other) <> 0 Or subtotals(groupIndex, other) <> 0 Or amounts(groupIndex, other) = -0.00001 Then
                                blocked = 1
                                Exit For
                            End If
                            If detailFlags(other) > 0 Then
                                If Not (Abs(amounts(groupIndex, other)) > 0.00001 Or amounts(groupIndex, other) = 0.00001) Then
                                    blocked = 1
                                    Exit For
                                End If
                            End If
                            If Len(labels(groupIndex, other)) > 0 Then
                                childLabel = labels(groupIndex, other)
                                If Right(childLabel, 1) = StringTable.GetString(1771146887) Then
                                    childLabel = Left(labels(groupIndex, other), Len(labels(groupIndex, other)) - 1)
                                End If
                            End If
                        Next
                        ' The row takes childLabel unless the row just above already shows the
                        ' same label. Then each descendant with a positive real amount gets
                        ' childLabel plus the suffix, and every other descendant's label is
                        ' cleared; the later assignment in the loop overwrites the earlier one.
                        If blocked = 0 Then
                            If labels(groupIndex, row - 1) <> childLabel Then labels(groupIndex, row) = childLabel
                            childLabel = childLabel & StringTable.GetString(1771146887)
                            For other = row + 1 To lastRow
                                If InStr(codes(other), codes(row)) = 0 Then
                                    skipTo = other - 1
                                    Exit For
                                End If
                                If Len(labels(groupIndex, other)) > 0 And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) Then
                                    labels(groupIndex, other) = childLabel
                                End If
                                If amounts(groupIndex, other) > 0.00001 Then
                                    labels(groupIndex, other) = childLabel
                                Else
                                    labels(groupIndex, other) = String.Empty
                                End If
                            Next
                        End If
                    End If
                End If
NextSkipRow:
                ' The For adds one after this, so execution continues at skipTo + 1.
                If skipTo > row Then row = skipTo
            Next
            ' The -0.00001 markers are set back to 0 here; no later pass looks for that exact
            ' value.
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And amounts(groupIndex, row) = -0.00001 Then
                    amounts(groupIndex, row) = 0.0#
                End If
            Next
            ' This pass works on the module matrices of the current ConfigFileLoader.Index rather
            ' than on the parameters. A candidate is a member row with a code, no ItemValues
            ' entry, a real amount and no assignment. It is moved to stand on its own unless an
            ' earlier item with a negative SignMatrix has ItemKeys equal to the key that
            ' ReportImporter.ExtractTextBeforeDelimiter cuts from the row's LabelMatrix text.
            unmatched = 0
            applyMove = 0
            labelText = String.Empty
            labelKey = String.Empty
            matchRow = 0
            matchCount = 0
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And Len(Trim(codes(row))) Then
                    linkState = 0
                    Application.DoEvents()
                    unmatched = 0
                    applyMove = 0
                    If ItemValues(row) = 0.0F And Abs(amounts(groupIndex, row)) > 0.00001 And assigned(groupIndex, row) = 0 Then
                        ' The nearest earlier labelled row is checked first, if it is unassigned,
                        ' unlinked and plainly labelled. If its code is contained in the
                        ' candidate's code and it has a positive ItemValues entry, the candidate
                        ' is skipped; otherwise the search just ends.
                        For other = row - 1 To firstRow Step -1
                            If Len(labels(groupIndex, other)) > 0 Then
                                If assigned(groupIndex, other) = 0 And LinkTable(groupIndex, other) = 0 And Right(labels(groupIndex, other), 1) <> StringTable.GetString(1771146887) Then
                                    If InStr(codes(row), codes(other)) > 0 And ItemValues(other) > 0.0F Then
                                        GoTo NextMoveRow
                                    Else
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        unmatched = 1
                        labelText = LabelMatrix(ConfigFileLoader.Index, row)
                        ReportImporter.ExtractTextBeforeDelimiter(labelText, labelKey)
                        For other = row - 1 To FirstItem Step -1
                            If SignMatrix(ConfigFileLoader.Index, other) < 0 And labelKey = ItemKeys(other) Then
                                unmatched = 0
                                Exit For
                            End If
                        Next
                        If unmatched <> 0 Then
                            applyMove = 1
                            ' With an empty LabelMatrix entry nothing is moved, even though
                            ' applyMove is 1. Otherwise the search looks for the nearest ancestor
                            ' item, by ItemLevels and ItemKeys containment, whose label equals the
                            ' key. If one exists, the move happens only when exactly one item in
                            ' that ancestor's run carries the ancestor's label as its key and the
                            ' ancestor has no ItemValues entry; in that case the ancestor's label
                            ' is cleared.
                            If Len(LabelMatrix(ConfigFileLoader.Index, row)) <> 0 Then
                                labelText = LabelMatrix(ConfigFileLoader.Index, row)
                                ReportImporter.ExtractTextBeforeDelimiter(labelText, labelKey)
                                matchRow = 0
                                For other = row - 1 To FirstItem Step -1
                                    If ItemLevels(other) < ItemLevels(row) Then
                                        If InStr(1, ItemKeys(row), ItemKeys(other), vbBinaryCompare) = 0 Then Exit For
                                        If labelKey = LabelMatrix(ConfigFileLoader.Index, other) Then
                                            matchRow = other
                                            Exit For
                                        End If
                                    End If
                                Next
                                matchCount = 0
                                If matchRow <> 0 Then
                                    applyMove = 0
                                    For other = matchRow + 1 To LastItem
                                        If InStr(1, ItemKeys(other), ItemKeys(matchRow), vbBinaryCompare) = 0 Then Exit For
                                        labelText = LabelMatrix(ConfigFileLoader.Index, other)
                                        ReportImporter.ExtractTextBeforeDelimiter(labelText, labelKey)
                                        If labelKey = LabelMatrix(ConfigFileLoader.Index, matchRow) Then matchCount = matchCount + 1
                                    Next
                                    If matchCount = 1 And ItemValues(matchRow) = 0.0F Then
                                        LabelMatrix(ConfigFileLoader.Index, matchRow) = String.Empty
                                        applyMove = 1
                                    End If
                                End If
                                ' The move subtracts the row's AmountMatrix value from the
                                ' BalanceMatrix of every earlier positive-sign item whose key
                                ' matches, and zeroes the sign of any balance that reaches exactly
                                ' 0. The row then keeps its own amount as its balance and is
                                ' labelled with its key plus the 1771146911 text. It also gets
                                ' LevelMatrix(2, row) 0 and the current Index as owner, and
                                ' Options(16) is set.
                                If applyMove <> 0 Then
                                    For other = row - 1 To FirstItem Step -1
                                        labelText = LabelMatrix(ConfigFileLoader.Index, row)
                                        ReportImporter.ExtractTextBeforeDelimiter(labelText, labelKey)
                                        If SignMatrix(ConfigFileLoader.Index, other) > 0 And labelKey = ItemKeys(other) Then
                                            BalanceMatrix(ConfigFileLoader.Index, other) = BalanceMatrix(ConfigFileLoader.Index, other) - AmountMatrix(ConfigFileLoader.Index, row)
                                            If BalanceMatrix(ConfigFileLoader.Index, other) = 0.0# Then SignMatrix(ConfigFileLoader.Index, other) = 0
                                        End If
                                    Next
                                    BalanceMatrix(ConfigFileLoader.Index, row) = AmountMatrix(ConfigFileLoader.Index, row)
                                    LabelMatrix(ConfigFileLoader.Index, row) = ItemKeys(row) & StringTable.GetString(1771146911)
                                    LevelMatrix(2, row) = 0
                                    Options(16) = 1
                                    OwnerMatrix(ConfigFileLoader.Index, row) = ConfigFileLoader.Index
                                End If
                            End If
                        End If
                    End If
                End If
NextMoveRow:
            Next
            ' In the final reconciliation, a member row with a nonzero total, no 1771146958 text
            ' and no link recomputes its total. The new value is its own amount plus the amounts
            ' of descendants in its code run whose label equals its code once cut at the
            ' 1771146887 suffix and at the 1771146808 text. Labels containing the 1771174617,
            ' 1771146911 or 1771146958 texts are skipped.
            cleanLabel = String.Empty
            For row = firstRow To lastRow
                If owners(groupIndex, row) = groupIndex And Len(Trim(codes(row))) Then
                    linkState = 0
                    Application.DoEvents()
                    If totals(groupIndex, row) <> 0.0# And InStr(labels(groupIndex, row), StringTable.GetString(1771146958)) = 0 And LinkTable(groupIndex, row) = 0 Then
                        Dim childTotal As Double = 0.0#
                        If amounts(groupIndex, row) <> 0.0# Then childTotal = amounts(groupIndex, row)
                        For other = row + 1 To lastRow
                            If InStr(codes(other), codes(row)) = 0 Then Exit For
                            If InStr(labels(groupIndex, other), StringTable.GetString(1771174617)) > 0 Or InStr(labels(groupIndex, other), StringTable.GetString(1771146911)) > 0 Or InStr(labels(groupIndex, other), StringTable.GetString(1771146958)) > 0 Then
                                Continue For
                            End If
                            If Len(labels(groupIndex, other)) > 0 Then
                                cleanLabel = labels(groupIndex, other)
                                If InStr(cleanLabel, StringTable.GetString(1771146887)) <> 0 Then
                                    cleanLabel = Left(cleanLabel, InStr(cleanLabel, StringTable.GetString(1771146887)) - 1)
                                End If
                                If InStr(cleanLabel, StringTable.GetString(1771146808)) <> 0 Then
                                    cleanLabel = Left(cleanLabel, InStr(cleanLabel, StringTable.GetString(1771146808)) - 1)
                                End If
                                If cleanLabel = codes(row) Then
                                    childTotal = childTotal + amounts(groupIndex, other)
                                End If
                            End If
                        Next
                        ' The recomputed total replaces the stored one only when they differ by
                        ' more than 0.5. A stored 1000 against a recomputed 998.7 differs by 1.3
                        ' and is replaced, while 999.8 differs by 0.2 and is kept.
                        If childTotal <> 0.0# And childTotal <> totals(groupIndex, row) Then
                            If Abs(childTotal - totals(groupIndex, row)) > 0.5 Then totals(groupIndex, row) = childTotal
                        End If
                    End If
                End If
            Next
        End If
        ' Exit Sub keeps normal completion from falling into the error handler below.
        Exit Sub
' Resume Next continues with the statement after the one that failed, so one failing row does not
' stop the remaining passes; ErrorFlag2 is the only trace left.
ErrorHandler:
        ConfigFileLoader.ErrorFlag2 = 1
        Resume Next
    End Sub
End Module
