' Computes one period's price, carry value, income, proceeds and totals from shared module arrays,
' and loads per-item base values from a delimited report file. LoadFile reads the file's non-blank
' lines in upper case and passes the first header line to ClassifyFields, which gives each column
' a numeric type; with no header it builds a default column order. LoadFile then parses each
' numeric row with ParseNumber and stores its values in arrays indexed by ConfigFileLoader.Index.
' Calculate works on the period at CurrentIndex, or on period Step - 1 when Step is nonzero, and
' puts CurrentIndex back before it returns.
Partial Module ReportBuilder


    ''' <summary>
    ''' Each Split in ClassifyFields and LoadFile overwrites this, so it only holds the tokens of
    ''' the most recently split line.
    ''' </summary>
    Public Tokens() As String


    ''' <summary>
    ''' Sets Price, Value, CarryValue, Excess, Income, Proceeds, Total, Accrual and Surplus from the
    ''' period arrays between ItemGroups(ConfigFileLoader.Index) and CurrentIndex. A layer search is
    ''' used when the carry value falls short of the period's denominator.
    ''' </summary>
    Public Sub Calculate()
        'DESCRIPTION:   Calculates dollar amounts for annual cash flow data.
        Dim callerIndex As Integer = 0
        Dim cash_flow_net As Double = 0
        Dim roundDigits As Integer = 0
        Dim principalTotal As Double = 0
        Dim amountTotal As Double = 0
        Dim previousCarry As Double = 0
        Dim j As Integer = 0
        Dim new_rev() As Double
        Dim new_rev_net() As Double = Nothing

        On Error GoTo handle_error

        Proceeds = 0
        Price = 0

        ' ItemGroups(ConfigFileLoader.Index) is the lower bound of every backward loop below, so
        ' the index must match ActiveIndex before any of them runs.
        ConfigFileLoader.Index = ActiveIndex

        If ([Step] = 0) Then LoadRecords()

        roundDigits = 0
        roundDigits = RoundingDecimals

        If (Basis = 2) Then
            'WITHDRAWN
            CurrentFactor = 1
            CurrentTotal = 1
        End If

        ' With a nonzero Step the period is Step - 1 and the caller's CurrentIndex is saved in callerIndex.
        ' Every exit reached with Step set must restore it, as the early return, the normal end
        ' and the error handler all do.
        If ([Step]) Then
            callerIndex = CurrentIndex
            CurrentIndex = [Step] - 1
        End If

        ' Negative rates are shifted up by 2, so -0.5 becomes 1.5, and the test below only rejects
        ' rates that end up at zero or below.
        If CurrentRate < 0 Then CurrentRate += 2

        If FinalValue < 0 Then FinalValue += 2

        Excess = 0
        Value = 0
        Income = 0

        ' The threshold scales with Precision. With Precision 2 the divisor is 10^6 / 10 = 100000,
        ' so the test becomes Amount / 100 < 0.5 and any Amount under 50 takes this short path.
        If ((Amount * 1000 / (10 ^ (Precision + 4) / 10)) < 0.5) Or (CurrentRate <= 0) Then
            Total = 0
            Accrual = Amount * CurrentTotal
            If (Basis = 1) Then
                cash_flow_net = Accrual - Total
            End If
            If (Override) Then
                Accrual = Prices(ActiveIndex)
                cash_flow_net = Accrual - Total
            End If
            ' Without Basis 1 or Override, cash_flow_net is still 0 here, so Surplus is just the
            ' negated payment.
            Surplus = cash_flow_net - Payments(CurrentIndex)
            CarryValue = 0
            ' Sums the group's periods from its first item up to the current period. Both totals
            ' are then negated into Income and Proceeds.
            For j = ItemGroups(ConfigFileLoader.Index) To CurrentIndex
                principalTotal = principalTotal + PrincipalBalances(j)
                amountTotal = amountTotal + Amounts(j)
            Next
            Income = -principalTotal
            Proceeds = -amountTotal

            If ([Step] = 0) Then Exit Sub
            CurrentIndex = callerIndex
            Exit Sub
        End If

        ' new_rev_net is only allocated under this condition. The layer search reads it under the
        ' same condition, so it is never read unallocated.
        If (IsProcessing = 1 Or [Step]) Then
            ReDim new_rev(CurrentIndex)
            ReDim new_rev_net(CurrentIndex + 1)
            ' Slot CurrentIndex + 1 is the zero start of the running sum. Each new_rev_net(j) ends
            ' up as the sum of new_rev from j to CurrentIndex.
            new_rev_net(CurrentIndex + 1) = 0

            For j = CurrentIndex To ItemGroups(ConfigFileLoader.Index) Step -1
                If Activities(j) > 0 Then
                    If (Basis = 1) Then
                        If (Amounts(j) > 0 And PrincipalBalances(j) > 0) Then
                            ' Scales the accrued amount by the principal-to-amount ratio. For
                            ' example, AccruedAmounts 10, Amounts 20 and PrincipalBalances 40 give
                            ' 10 / 0.5 = 20. If either value is not positive, the slot keeps its
                            ' default 0.
                            new_rev(j) = AccruedAmounts(j) / (Amounts(j) / PrincipalBalances(j))
                        End If
                    Else
                        new_rev(j) = AccruedAmounts(j)
                    End If
                Else
                    new_rev(j) = 0
                End If
                new_rev_net(j) = new_rev_net(j + 1) + new_rev(j)
            Next
        End If

        ' Price comes from the existing carry value when there is one, then from the
        ' balance-to-denominator ratio scaled by the rate, and otherwise from the fallback price.
        If (CarryValue > 0 And Amount > 0) Then
            Price = Amount / CarryValue
        ElseIf (Denominators(CurrentIndex) > 0) Then
            Price = CurrentRate * (Balances(CurrentIndex) / Denominators(CurrentIndex))
        Else
            Price = CurrentRate * FallbackPrices(CurrentIndex)
        End If
        ' Rounding only applies for 1 to 7 digits. FormatNumber gives a text form that Val reads
        ' back as a number.
        If (roundDigits > 0 And roundDigits < 8) Then Price = Val(FormatNumber(Price, roundDigits))
        If (Mode = 5 And FinalValue <= 0) Then
            FinalValue = 1
        End If

        ' Modes other than 1, 2, 3 and 5 leave Value at the 0 set at the start.
        Select Case Mode
            Case 1
                Value = Price
            Case 2
                Value = FallbackPrices(CurrentIndex)
            Case 3
                Value = (Price + FallbackPrices(CurrentIndex)) / 2
            Case 5
                Value = FinalValue * FallbackPrices(CurrentIndex)
                If (roundDigits > 0 And roundDigits < 8) Then Value = Val(FormatNumber(Value, roundDigits))
        End Select

        If [Step] Then previousCarry = CarryValue
        ' A zero or negative Price leaves CarryValue as it was before.
        If Price > 0 Then CarryValue = Amount / Price

        If ([Step] And CarryValue <> 0 And previousCarry <> 0) Then
            ' When the two values differ, the numerator is 0, so the test passes and the earlier
            ' carry value is kept. When they are equal, the test only passes for a carry value
            ' above 10^6 or below zero.
            If ((IIf(CarryValue = previousCarry, 1, 0) / CarryValue) < 10 ^ -6) Then
                CarryValue = previousCarry
            End If
        End If

        ' At a rate of exactly 1, the price is taken straight from the balance ratio, and the
        ' carry value and Modes 1 and 3 are recomputed from it.
        If (CurrentRate = 1 And Denominators(CurrentIndex) > 0) Then
            Price = Balances(CurrentIndex) / Denominators(CurrentIndex)
            If (Price) Then CarryValue = Amount / Price
            Select Case Mode
                Case 1
                    Value = Balances(CurrentIndex) / Denominators(CurrentIndex)
                Case 3
                    Value = (Price + FallbackPrices(CurrentIndex)) / 2
            End Select
            ' If Amount equals the period balance, the carry value is set to the denominator, so
            ' Excess below becomes 0.
            If (Amount = Balances(CurrentIndex) And (Not ((CarryValue > 0 And Denominators(CurrentIndex) = 0)))) Then CarryValue = Denominators(CurrentIndex)
        End If

        ' A non-negative Excess values the surplus units directly. A negative one sends the
        ' shortfall through the layer search further down.
        Excess = CarryValue - Denominators(CurrentIndex)
        If (Excess >= 0) Then
            If (Mode = 1) Then
                Income = Excess * (Amount / CarryValue)
            Else
                Income = Excess * Value
            End If
        End If

        If (Excess >= 0) Then
            ' A zero CurrentTotal under Basis 1 becomes 0.5. This halves the Accrual computed at
            ' the end of the method.
            If (Basis = 1 And CurrentTotal = 0 And Amount > 0) Then CurrentTotal = 0.5
            Proceeds = Income * CurrentFactor
            If ((Scheme = "B") And Category > 0) Then
                If (Category <= 3) Then
                    ' Only multipliers from 0 to 1 are applied. A multiplier outside that range
                    ' sets the adjustment to zero.
                    If (Multipliers(CurrentIndex + 1) > 1 Or Multipliers(CurrentIndex + 1) < 0) Then
                        Adjustment2 = 0
                    Else
                        Adjustment2 = Proceeds * Multipliers(CurrentIndex + 1)
                    End If
                Else
                    Adjustment2 = Proceeds * Weight
                End If
            End If
        ElseIf ((Excess) < 0) Then
            ' Layer search. Walks back from CurrentIndex until -Excess is smaller than a period's
            ' Accruals value, then values the shortfall with that period's ratio. If no period
            ' qualifies, Proceeds and Income keep their earlier values.
            Dim layerFound As Integer = 0
            Dim layerRatio As Double = 0

            layerFound = 0
            ' Clearing slot CurrentIndex + 1 in the shared arrays makes the first period checked
            ' see zero prior totals.
            AccruedTotals(CurrentIndex + 1) = 0
            Accruals(CurrentIndex + 1) = 0
            If (Scheme = "B") And Category > 0 Then
                Credits(CurrentIndex + 1) = 0
            End If

            For j = CurrentIndex To ItemGroups(ConfigFileLoader.Index) Step -1
                ' Example: Excess -5, Accruals(CurrentIndex) 3 and Accruals(CurrentIndex - 1) 8.
                ' The first test fails (5 < 3), the second passes (5 < 8), and the factor used is
                ' Accruals(j + 1) + Excess = 3 - 5 = -2.
                If ((-Excess) < Accruals(j)) Then layerFound = 1
                ' With no Amount, the group's first period is always taken if nothing later
                ' qualified.
                If ((Amount = 0) And (j = ItemGroups(ConfigFileLoader.Index))) Then layerFound = 1
                If layerFound = 1 Then
                    If DeferredBalances(j) > 0 And Amounts(j) > 0 And PrincipalBalances(j) > 0 Then
                        ' Without positive deferred, amount and principal values, the ratio falls
                        ' back to Multipliers2(j).
                        layerRatio = AccruedAmounts(j) / DeferredBalances(j) / (Amounts(j) / PrincipalBalances(j))
                    Else
                        layerRatio = Multipliers2(j)
                    End If
                    If (PrincipalBalances(j)) Then Proceeds = (-AccruedTotals(j + 1)) + ((Accruals(j + 1) + Excess) * layerRatio * (Amounts(j) / PrincipalBalances(j)))
                    If IsProcessing = 1 Or [Step] Then Income = (-new_rev_net(j + 1)) + ((Accruals(j + 1) + Excess) * layerRatio)
                    If ((Scheme = "B") And (Category > 0) And (PrincipalBalances(j) <> 0)) Then
                        Adjustment2 = (-Credits(j + 1)) + ((Accruals(j + 1) + Excess) * layerRatio * (Amounts(j) / PrincipalBalances(j)) * Reading10(j))
                    End If
                    Exit For
                End If
            Next
        End If

        ' Adjustment is copied before the small-amount test below can clear Adjustment2, so it
        ' keeps the computed value.
        If ((Scheme = "B") And (Category > 0)) Then
            Adjustment = Adjustment2
        End If

        ' This is the same Amount threshold as the short path at the top. A negligible Amount
        ' gives a zero Total even when CurrentRate is positive.
        If (((Amount * 1000) / (10 ^ (Precision + 4) / 10)) < 0.5) Then
            Total = 0
            If ((Scheme = "B") And (Category > 0)) Then Adjustment2 = 0
        ElseIf ((Scheme = "B") And (Category > 0) And (Strict = 0)) Then
            Total = Balances2(CurrentIndex) + Adjustment2 + Proceeds
        Else
            Total = Balances2(CurrentIndex) + Proceeds
        End If

        If ActiveIndex = 11 Then ConfigFileLoader.ErrorFlag = 1
        ' Accrual uses CurrentTotal after the 0.5 substitution above.
        Accrual = Amount * CurrentTotal

        cash_flow_net = Accrual - Total
        Surplus = cash_flow_net - Payments(CurrentIndex)

        If ([Step]) Then CurrentIndex = callerIndex
        Exit Sub

' On any error, only CurrentIndex is put back. Outputs already written keep their partly updated
' values.
handle_error:
        If ([Step]) Then CurrentIndex = callerIndex

    End Sub

    ''' <summary>
    ''' Gives each header column a type from 1 to 9 by substring tests on its upper-cased name.
    ''' lineIndex and fieldIndex are ByVal, so using them as loop counters does not change the
    ''' caller's variables.
    ''' </summary>
    Public Sub ClassifyFields(ByVal lines As String(), lineIndex As Integer, ByRef fieldText As String, ByRef delimiter As String, fieldIndex As Integer, ByVal fieldNames As String(), ByVal fieldTypes As Integer(), noIndexColumn As Integer)
        'convert options array that has string to a integer option type.

        Dim nameCount As Integer = 0

        ' Keeps the text after the first occurrence of the marker. If the marker is absent, InStr
        ' returns 0 and the whole line is kept.
        fieldText = Right(lines(lineIndex), Len(lines(lineIndex)) - InStr(1, lines(lineIndex), StringTable.GetString(1771160615), CompareMethod.Binary))
        delimiter = StringTable.GetString(1771163876)
        Tokens = Split(fieldText, delimiter, -1, CompareMethod.Binary)
        nameCount = 0
        ' Names are stored by non-blank count from 1, so blank tokens are skipped.
        For fieldIndex = LBound(Tokens) To UBound(Tokens)
            If (Len(Trim(Tokens(fieldIndex)))) Then
                nameCount = nameCount + 1
                fieldNames(nameCount) = Tokens(fieldIndex)
            End If
        Next

        ' The tests run in order and a later match overwrites an earlier one, so the last matching
        ' rule decides the type. A name that matches nothing keeps its existing type. fieldTypes
        ' has slots 0 to 11 when called from LoadFile, so a 12th name raises an error.
        For lineIndex = 1 To nameCount
            If (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146803), CompareMethod.Binary)) > 0 Then fieldTypes(lineIndex) = 1
            If (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146764), CompareMethod.Binary)) > 0 Then fieldTypes(lineIndex) = 2
            If ((InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771175070), CompareMethod.Binary)) > 0 And (Basis = 2)) Then fieldTypes(lineIndex) = 2
            If (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146779), CompareMethod.Binary)) > 0 Then
                ' Type 4 depends on Mode > 1, which matches the default order in LoadFile, where
                ' type 4 is only added for those modes.
                If (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146775), CompareMethod.Binary)) > 0 And (Mode > 1) Then
                    fieldTypes(lineIndex) = 4
                Else
                    fieldTypes(lineIndex) = 3
                End If
            End If
            If (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146851), CompareMethod.Binary)) > 0 And (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146876), CompareMethod.Binary)) > 0 Then fieldTypes(lineIndex) = 5
            If ((InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771175070), CompareMethod.Binary)) > 0 And (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146876), CompareMethod.Binary)) > 0) Then fieldTypes(lineIndex) = 6
            If ((InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771175070), CompareMethod.Binary)) > 0 And (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146825), CompareMethod.Binary)) > 0 And (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146876), CompareMethod.Binary)) = 0 And (Basis = 1)) Then fieldTypes(lineIndex) = 7
            If ((InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771163829), CompareMethod.Binary)) > 0 Or (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146818), CompareMethod.Binary)) > 0 Or (InStr(1, UCase(fieldNames(lineIndex)), StringTable.GetString(1771146844), CompareMethod.Binary)) > 0) Then
                ' Category 5 and above gives type 8, and lower categories give type 9. LoadFile's
                ' default order makes the same choice.
                If Category >= 5 Then
                    fieldTypes(lineIndex) = 8
                Else
                    fieldTypes(lineIndex) = 9
                End If
            End If
        Next
        ' Rows without an index column store their first value at position 1. Shifting every type
        ' down one slot lines the remaining types up with those positions.
        If (noIndexColumn) Then
            Dim temp_array(15) As Integer
            Dim indexColumnFound As Integer

            For lineIndex = LBound(fieldTypes) To UBound(fieldTypes)
                If (fieldTypes(lineIndex) = 1) Then indexColumnFound = 1
                ' temp_array has slots 0 to 15, so fieldTypes can have at most 16 slots here.
                temp_array(lineIndex) = fieldTypes(lineIndex)
            Next
            If (indexColumnFound = 1) Then
                For lineIndex = 1 To UBound(fieldTypes)
                    ' Slot i - 1 receives the type from slot i, so [0, 1, 2, 3] becomes [1, 2, 3,
                    ' 3]. The last slot keeps its old value.
                    fieldTypes(lineIndex - 1) = temp_array(lineIndex)
                Next
            End If
            Erase temp_array
        End If
    End Sub


    ''' <summary>
    ''' Reads the report file named by FileName under BasePath and fills BaseAmounts, Averages,
    ''' FinalAmounts, BaseFactors and BaseTotals for each item row. It also sets ValidFlag, and it
    ''' sets ConfigFileLoader.ErrorFlag when an error occurs.
    ''' </summary>
    Public Sub LoadFile()
        'Read projects list file and open projects file

        Dim pos As Integer = 0
        Dim lastFreeIndex As Integer = 0
        Dim i As Integer = 0
        Dim isSelected As Integer = 0
        Dim tokenIndex As Integer = 0
        Dim fieldCount As Integer = 0
        Dim delim As String = String.Empty
        Dim rowText As String = String.Empty
        Dim fieldValues() As Double = Nothing
        Dim columnSlot As Integer = 0
        Dim fileLineIndex As Integer = 0
        Dim headerFound As Integer = 0
        Dim columnNames() As String = Nothing
        Dim columnTypes() As Integer = Nothing
        Dim noIndexColumn As Integer = 0
        Dim numberLineSeen As Integer = 0
        Dim fileLineCount As Integer = 0
        Dim fileLineText As String = String.Empty
        Dim fileLines() As String = Nothing

        On Error GoTo handle_error

        ' Keeps only the text after the last occurrence of the separator string, so that any
        ' earlier path part is dropped before BasePath is prefixed.
        If InStrRev(FileName, StringTable.GetString(1771165662), -1, CompareMethod.Binary) Then
            Dim sep_pos As Short = InStrRev(FileName, StringTable.GetString(1771165662), -1, CompareMethod.Binary)
            FileName = Right(FileName, Len(FileName) - sep_pos)
        End If
        ConfigFileLoader.ReportPath = BasePath & FileName     'begin building path file for projects file
        If (FileOrDirectoryExists(ConfigFileLoader.ReportPath)) Then


            ' Non-blank lines are stored from slot 1. With 151 slots, more than 150 such lines
            ' raise an error, which sets ErrorFlag and closes the file.
            ReDim fileLines(150)
            FileHandle = FreeFile()
            FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
            ' ValidFlag starts at 1 only under Basis 1. Any line containing both marker strings
            ' clears it.
            If (Basis = 1) Then ValidFlag = 1
            While Not EOF(FileHandle)
                If (Not EOF(FileHandle)) Then
                    fileLineText = LineInput(FileHandle)
                End If
                fileLineText = Trim(UCase(fileLineText))
                If (fileLineText <> String.Empty) Then
                    fileLineCount = fileLineCount + 1
                    fileLines(fileLineCount) = fileLineText
                    ' noIndexColumn is set once a second line starts with a number and has no
                    ' delimiter in its first four characters. Rows then get free slots instead of
                    ' an index column.
                    If (ParseNumber(Left(fileLineText, 4))) > 0 Then
                        If (InStr(1, Left(fileLineText, 4), StringTable.GetString(1771173413), CompareMethod.Binary)) = 0 Then
                            If (numberLineSeen = 1) Then noIndexColumn = 1
                            numberLineSeen = 1
                        End If
                    End If
                    If ((InStr(1, fileLineText, StringTable.GetString(1771147181), CompareMethod.Binary)) > 0 And (InStr(1, fileLineText, StringTable.GetString(1771175070), CompareMethod.Binary)) > 0 And (Basis = 1)) Then ValidFlag = 0
                End If
            End While

            FileClose(FileHandle)

            ReDim columnTypes(11)
            ReDim columnNames(20)
            headerFound = 0
            For fileLineIndex = 1 To fileLineCount
                ' Only the first line containing the header marker is classified. Later matching
                ' lines are treated like any other line.
                If (InStr(1, fileLines(fileLineIndex), StringTable.GetString(1771147194), CompareMethod.Binary) > 0) Then
                    headerFound = 1
                    Call ClassifyFields(fileLines, fileLineIndex, rowText, delim, tokenIndex, columnNames, columnTypes, noIndexColumn)
                    Exit For
                End If
            Next fileLineIndex

            ' With no header line a default column order is used. Basis 1, Mode 2, Category 3 and
            ' noIndexColumn = 0 give 1, 2, 3, 4, 5, 6, 9 at slots 1 to 7, where the read loop below
            ' starts; with noIndexColumn the rows have no index column, so type 1 sits unread at
            ' slot 0.
            If (headerFound = 0) Then
                columnSlot = IIf(noIndexColumn, 0, 1)
                columnTypes(columnSlot) = 1
                columnSlot = columnSlot + 1
                columnTypes(columnSlot) = 2
                columnSlot = columnSlot + 1
                columnTypes(columnSlot) = 3
                columnSlot = columnSlot + 1

                If Mode > 1 Then
                    columnTypes(columnSlot) = 4
                    columnSlot = columnSlot + 1
                End If

                If Basis = 1 Then
                    columnTypes(columnSlot) = 5
                    columnSlot = columnSlot + 1

                    columnTypes(columnSlot) = 6
                    columnSlot = columnSlot + 1
                End If
                If (Category >= 5) Then
                    columnTypes(columnSlot) = 8
                    columnSlot = columnSlot + 1
                Else
                    columnTypes(columnSlot) = 9
                    columnSlot = columnSlot + 1
                End If
            End If

            ' Only lines whose first 10 characters parse to a nonzero number are read as data
            ' rows. Headers and text lines are skipped.
            For fileLineIndex = 1 To fileLineCount
                If ParseNumber(Left(fileLines(fileLineIndex), 10)) <> 0 Then
                    ReDim fieldValues(20)
                    rowText = fileLines(fileLineIndex)
                    delim = StringTable.GetString(1771173413)
                    fieldCount = 0
                    Tokens = Split(rowText, delim, -1, CompareMethod.Binary)

                    For tokenIndex = LBound(Tokens) To UBound(Tokens)
                        If (Len(Trim(Tokens(tokenIndex)))) Then
                            fieldCount = fieldCount + 1
                            ' fieldValues has 21 slots, so more than 20 non-blank fields raises an
                            ' error.
                            fieldValues(fieldCount) = ParseNumber(Tokens(tokenIndex))
                        End If
                    Next

                    If (noIndexColumn) Then
                        ' Without an index column, each row is given the next item number above
                        ' the last one used that is not in SelectedIndexes. This changes the
                        ' shared ActiveIndex. If no such item exists, Index keeps its previous
                        ' value and the row overwrites that item.
                        For ActiveIndex = 1 To ItemCount
                            isSelected = 0
                            For i = 1 To SelectedCount
                                If (ActiveIndex = SelectedIndexes(i)) Then
                                    isSelected = 1
                                    Exit For
                                End If
                            Next
                            If ((isSelected <> 1) And (ActiveIndex > lastFreeIndex)) Then
                                lastFreeIndex = ActiveIndex
                                ConfigFileLoader.Index = ActiveIndex
                                Exit For
                            End If
                        Next
                    End If
                    For pos = 1 To fieldCount
                        ' columnTypes has slots 0 to 11, so a row with 12 or more fields raises an
                        ' error here. Values are assigned in column order, so fields before a type
                        ' 1 column are written to the previous row's item.
                        Select Case columnTypes(pos)
                            Case 1
                                ' With no index column, the slot chosen above is used and the
                                ' row's own number is ignored.
                                If (noIndexColumn) Then
                                Else
                                    ConfigFileLoader.Index = fieldValues(pos)
                                End If
                            Case 2
                                BaseAmounts(ConfigFileLoader.Index) = fieldValues(pos)
                            Case 3
                                Averages(ConfigFileLoader.Index) = fieldValues(pos)
                                ' Reads BaseAmounts for the same item. This only reflects the
                                ' current row when the type 2 column comes first.
                                If (Averages(ConfigFileLoader.Index) = 0 Or BaseAmounts(ConfigFileLoader.Index) = 0) Then Averages(ConfigFileLoader.Index) = 1
                            Case 4
                                FinalAmounts(ConfigFileLoader.Index) = fieldValues(pos)
                                If (FinalAmounts(ConfigFileLoader.Index) = 0) Then FinalAmounts(ConfigFileLoader.Index) = 1
                            Case 5
                                BaseFactors(ConfigFileLoader.Index) = fieldValues(pos)
                            Case 6
                                BaseTotals(ConfigFileLoader.Index) = fieldValues(pos)
                                ' A total above 1.5 is turned into a per-unit value. For example,
                                ' BaseAmounts 100 and BaseTotals 250 give 2.5.
                                If (BaseAmounts(ConfigFileLoader.Index) > 0 And BaseTotals(ConfigFileLoader.Index) > 1.5) Then BaseTotals(ConfigFileLoader.Index) = BaseTotals(ConfigFileLoader.Index) / BaseAmounts(ConfigFileLoader.Index)
                            Case 7
                                ' Type 7 is always divided by BaseAmounts, whatever its size.
                                ' Columns of type 8 or 9 match no case and are not stored.
                                If (BaseAmounts(ConfigFileLoader.Index)) Then BaseTotals(ConfigFileLoader.Index) = fieldValues(pos) / BaseAmounts(ConfigFileLoader.Index)
                        End Select
                    Next pos
                End If
            Next fileLineIndex
            Erase fileLines
            Erase columnNames
            Erase columnTypes
            Erase fieldValues
            Exit Sub
        Else
            ' A missing file only produces beeps. ErrorFlag is left as it was.
            Beep()
            Beep()
            Beep()
            Beep()
            Beep()
            Exit Sub
        End If

handle_error:
        ConfigFileLoader.ErrorFlag = 1
        FileClose(FileHandle)

    End Sub

    ''' <summary>
    ''' Builds a string from the characters of x that pass the tests below, in their original order,
    ''' and converts it with Val. Characters that fail the tests are dropped rather than ending the
    ''' scan, and a string with none that pass gives 0.
    ''' </summary>
    Public Function ParseNumber(ByVal x As String) As Double
        'Numeric function returns numeric portion of string

        Dim number_string As String
        Dim temp As String
        Dim pos_dec_not_found As Integer
        Dim pos_neg_not_found As Integer
        Dim i As Integer

        number_string = String.Empty
        pos_dec_not_found = 0
        pos_neg_not_found = 0
        i = 0
        temp = String.Empty
        number_string = String.Empty
        pos_dec_not_found = 1
        pos_neg_not_found = 1
        For i = 1 To Len(x)
            temp = Mid(x, i, 1)
            ' The first marker is kept only once, and only if it comes before any character from
            ' the range, because a range character also clears its flag.
            If temp = StringTable.GetString(1771161778) And pos_dec_not_found Then
                number_string = number_string + temp
                pos_dec_not_found = 0
            ElseIf temp = StringTable.GetString(1771158524) And pos_neg_not_found Then
                number_string = number_string + temp
                pos_neg_not_found = 0
            ElseIf temp >= StringTable.GetString(1771162482) And temp <= StringTable.GetString(1771147166) Then
                number_string = number_string + temp
                pos_dec_not_found = 0
            End If
        Next i

        ParseNumber = Val(number_string)
    End Function

End Module
