' Loads one item's stored period values from fixed-length random-access files into the module's
' per-period arrays, and formats numbers as report text. LoadRecords first zeroes every array and
' then reads a primary file at 150 records per item. When that file is absent or LegacyFormatFlag
' is nonzero, it instead reads a fallback file at 50 records per item, plus an extension file at
' 25 records per item for periods past 50. ActiveIndex, CurrentIndex, ItemGroups and CurrentRecord
' are shared module state read here, and every array must have at least CurrentIndex + 1 slots.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Partial Module ReportBuilder

	Sub LoadRecords()
		Dim overflowFlag As Integer
		Dim upperIndex As Integer
		Dim recordNumber As Long
		Dim startRecord As Long
		Dim L As Integer
		Dim maxValue As Double
		Dim recordLength As Integer
		Dim fileLength As Long
		Dim recordCount As Integer

		' Any runtime error jumps to the handler at the end. There the error either aborts the
		' load or resumes at the next statement, depending on whether this item's first balance
		' has been filled yet.
		On Error GoTo LoadRecordsError
		' Nothing is cleared or loaded unless at least one of the two record files exists, so the
		' arrays keep their previous contents in that case.
		If (FileOrDirectoryExists(BasePath & StringTable.drh(1771174335))) Or (FileOrDirectoryExists(BasePath & StringTable.drh(1771174287))) Then
			' Item numbers are 1-based: every record offset below uses (ActiveIndex - 1) blocks,
			' so 0 would give a negative record number.
			If ActiveIndex = 0 Then ActiveIndex = 1

			' Ceiling for amount-type fields. A stored magnitude at or above it is treated as
			' garbage and left at zero.
			maxValue = 99000000000.0#

			' Clears all periods first, so any field that fails a range check below, or any period
			' not read, ends up as 0. Reading10, FeeBalances, Reading20 and Credits are only
			' cleared here, never loaded.
			For L = 1 To CurrentIndex
				Balances(L) = 0.0#
				RateFactors(L) = 0.0!
				FallbackPrices(L) = 0.0!
				Denominators(L) = 0.0#
				Activities(L) = 0.0#
				Multipliers2(L) = 0.0!
				PrincipalBalances(L) = 0.0#
				Ratios(L) = 0.0!
				Amounts(L) = 0.0#
				Reading10(L) = 0.0!
				FeeBalances(L) = 0.0#
				Balances2(L) = 0.0#
				Payments(L) = 0.0#
				InterestAmounts(L) = 0.0#
				EndingBalances(L) = 0.0#
				DeferredBalances(L) = 0.0#
				Accruals(L) = 0.0#
				AccruedAmounts(L) = 0.0#
				AccruedTotals(L) = 0.0#
				Reading20(L) = 0.0#
				Credits(L) = 0.0#
			Next L

			CurrentRecord.Balance = 0.0#
			CurrentRecord.RateFactor = 0.0!
			CurrentRecord.FallbackPrice = 0.0!
			CurrentRecord.Denominator = 0.0#
			CurrentRecord.Activity = 0.0#
			CurrentRecord.Multiplier2 = 0.0!
			CurrentRecord.PrincipalBalance = 0.0#
			CurrentRecord.Ratio = 0.0!
			CurrentRecord.Amount = 0.0#
			CurrentRecord.Balance2 = 0.0#
			CurrentRecord.Payment = 0.0#
			CurrentRecord.InterestAmount = 0.0#
			CurrentRecord.EndingBalance = 0.0#
			CurrentRecord.DeferredBalance = 0.0#
			CurrentRecord.Accrual = 0.0#
			CurrentRecord.AccruedAmount = 0.0#
			CurrentRecord.AccruedTotal = 0.0#

			' FileLen raises an error when this path is missing. Because the balances were just
			' zeroed, the handler resumes at the next line and the code falls through to the
			' fallback file.
			ConfigFileLoader.ReportPath = BasePath & StringTable.drh(1771174287)
			recordLength = Len(CurrentRecord)
			fileLength = FileLen(ConfigFileLoader.ReportPath)
			recordCount = CInt(fileLength \ recordLength)

			' Each item owns a block of 150 consecutive records in this file. For example,
			' ActiveIndex 3 starts at record 301.
			startRecord = 150 * (ActiveIndex - 1) + 1

			If (FileOrDirectoryExists(ConfigFileLoader.ReportPath)) And (LegacyFormatFlag = 0) Then
				FileHandle = FreeFile()
				FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, recordLength)
				' Reads one record per period, from the item's first period up to CurrentIndex.
				' The record number starts at the block's first record regardless of ItemGroups,
				' so record 301 goes into period ItemGroups(3).
				For L = ItemGroups(ActiveIndex) To CurrentIndex
					FileGet(FileHandle, CurrentRecord, startRecord)

					' A field is copied only when it is non-zero (above 1E-8 in magnitude) and
					' below its ceiling: maxValue for amounts, 2000 for the single-precision
					' factors and prices, and 100 for Ratio.
					If Math.Abs(CurrentRecord.Balance) > 0.00000001 And Math.Abs(CurrentRecord.Balance) < maxValue Then
						Balances(L) = CurrentRecord.Balance
					End If

					If Math.Abs(CurrentRecord.RateFactor) > 0.00000001 And Math.Abs(CurrentRecord.RateFactor) < 2000.0! Then
						RateFactors(L) = CurrentRecord.RateFactor
					End If

					If Math.Abs(CurrentRecord.FallbackPrice) > 0.00000001 And Math.Abs(CurrentRecord.FallbackPrice) < 2000.0! Then
						FallbackPrices(L) = CurrentRecord.FallbackPrice
					End If

					If Math.Abs(CurrentRecord.Denominator) > 0.00000001 And Math.Abs(CurrentRecord.Denominator) < maxValue Then
						Denominators(L) = CurrentRecord.Denominator
					End If

					If Math.Abs(CurrentRecord.Activity) > 0.00000001 And Math.Abs(CurrentRecord.Activity) < maxValue Then
						Activities(L) = CurrentRecord.Activity
					End If

					If Math.Abs(CurrentRecord.Multiplier2) > 0.00000001 And Math.Abs(CurrentRecord.Multiplier2) < 2000.0! Then
						Multipliers2(L) = CurrentRecord.Multiplier2
					End If

					If Math.Abs(CurrentRecord.PrincipalBalance) > 0.00000001 And Math.Abs(CurrentRecord.PrincipalBalance) < maxValue Then
						PrincipalBalances(L) = CurrentRecord.PrincipalBalance
					End If

					If Math.Abs(CurrentRecord.Ratio) > 0.00000001 And Math.Abs(CurrentRecord.Ratio) < 100.0! Then
						Ratios(L) = CurrentRecord.Ratio
					End If

					If Math.Abs(CurrentRecord.Amount) > 0.00000001 And Math.Abs(CurrentRecord.Amount) < maxValue Then
						Amounts(L) = CurrentRecord.Amount
					End If

					If Math.Abs(CurrentRecord.Balance2) > 0.00000001 And Math.Abs(CurrentRecord.Balance2) < maxValue Then
						Balances2(L) = CurrentRecord.Balance2
					End If

					If Math.Abs(CurrentRecord.Payment) > 0.00000001 And Math.Abs(CurrentRecord.Payment) < maxValue Then
						Payments(L) = CurrentRecord.Payment
					End If

					If Math.Abs(CurrentRecord.InterestAmount) > 0.00000001 And Math.Abs(CurrentRecord.InterestAmount) < maxValue Then
						InterestAmounts(L) = CurrentRecord.InterestAmount
					End If

					If Math.Abs(CurrentRecord.EndingBalance) > 0.00000001 And Math.Abs(CurrentRecord.EndingBalance) < maxValue Then
						EndingBalances(L) = CurrentRecord.EndingBalance
					End If

					If Math.Abs(CurrentRecord.DeferredBalance) > 0.00000001 And Math.Abs(CurrentRecord.DeferredBalance) < maxValue Then
						DeferredBalances(L) = CurrentRecord.DeferredBalance
					End If

					If Math.Abs(CurrentRecord.Accrual) > 0.00000001 And Math.Abs(CurrentRecord.Accrual) < maxValue Then
						Accruals(L) = CurrentRecord.Accrual
					End If

					If Math.Abs(CurrentRecord.AccruedAmount) > 0.00000001 And Math.Abs(CurrentRecord.AccruedAmount) < maxValue Then
						AccruedAmounts(L) = CurrentRecord.AccruedAmount
					End If

					If Math.Abs(CurrentRecord.AccruedTotal) > 0.00000001 And Math.Abs(CurrentRecord.AccruedTotal) < maxValue Then
						AccruedTotals(L) = CurrentRecord.AccruedTotal
					End If

					startRecord = startRecord + 1
				Next L
				' Returning here skips the fallback and extension files entirely.
				FileClose(FileHandle)
				Exit Sub
			End If


			ConfigFileLoader.ReportPath = BasePath & StringTable.drh(1771174335)
			recordLength = Len(CurrentRecord)
			fileLength = FileLen(ConfigFileLoader.ReportPath)
			recordCount = CInt(fileLength \ recordLength)

			' The fallback file holds 50 records per item. For example, ActiveIndex 2 starts at
			' record 51.
			recordNumber = 50 * (ActiveIndex - 1) + 1
			If (FileOrDirectoryExists(ConfigFileLoader.ReportPath)) Then
				FileHandle = FreeFile()
				FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, recordLength)

				' Only the first 50 periods come from this file. If CurrentIndex is, say, 60,
				' periods 1 to 50 are read here, and overflowFlag = 1 hands periods 51 to 60 to
				' the extension file.
				If CurrentIndex > 50 Then
					upperIndex = 50
					overflowFlag = 1
				Else
					upperIndex = CurrentIndex
				End If
				For L = ItemGroups(ActiveIndex) To upperIndex
					FileGet(FileHandle, CurrentRecord, recordNumber)

					If Math.Abs(CurrentRecord.Balance) > 0.00000001 And Math.Abs(CurrentRecord.Balance) < maxValue Then
						Balances(L) = CurrentRecord.Balance
					End If

					If Math.Abs(CurrentRecord.RateFactor) > 0.00000001 And Math.Abs(CurrentRecord.RateFactor) < 2000.0! Then
						RateFactors(L) = CurrentRecord.RateFactor
					End If

					If Math.Abs(CurrentRecord.FallbackPrice) > 0.00000001 And Math.Abs(CurrentRecord.FallbackPrice) < 2000.0! Then
						FallbackPrices(L) = CurrentRecord.FallbackPrice
					End If

					If Math.Abs(CurrentRecord.Denominator) > 0.00000001 And Math.Abs(CurrentRecord.Denominator) < maxValue Then
						Denominators(L) = CurrentRecord.Denominator
					End If

					If Math.Abs(CurrentRecord.Activity) > 0.00000001 And Math.Abs(CurrentRecord.Activity) < maxValue Then
						Activities(L) = CurrentRecord.Activity
					End If

					If Math.Abs(CurrentRecord.Multiplier2) > 0.00000001 And Math.Abs(CurrentRecord.Multiplier2) < 2000.0! Then
						Multipliers2(L) = CurrentRecord.Multiplier2
					End If

					If Math.Abs(CurrentRecord.PrincipalBalance) > 0.00000001 And Math.Abs(CurrentRecord.PrincipalBalance) < maxValue Then
						PrincipalBalances(L) = CurrentRecord.PrincipalBalance
					End If

					If Math.Abs(CurrentRecord.Ratio) > 0.00000001 And Math.Abs(CurrentRecord.Ratio) < 100.0! Then
						Ratios(L) = CurrentRecord.Ratio
					End If

					If Math.Abs(CurrentRecord.Amount) > 0.00000001 And Math.Abs(CurrentRecord.Amount) < maxValue Then
						Amounts(L) = CurrentRecord.Amount
					End If

					If Math.Abs(CurrentRecord.Balance2) > 0.00000001 And Math.Abs(CurrentRecord.Balance2) < maxValue Then
						Balances2(L) = CurrentRecord.Balance2
					End If

					If Math.Abs(CurrentRecord.Payment) > 0.00000001 And Math.Abs(CurrentRecord.Payment) < maxValue Then
						Payments(L) = CurrentRecord.Payment
					End If

					If Math.Abs(CurrentRecord.InterestAmount) > 0.00000001 And Math.Abs(CurrentRecord.InterestAmount) < maxValue Then
						InterestAmounts(L) = CurrentRecord.InterestAmount
					End If

					If Math.Abs(CurrentRecord.EndingBalance) > 0.00000001 And Math.Abs(CurrentRecord.EndingBalance) < maxValue Then
						EndingBalances(L) = CurrentRecord.EndingBalance
					End If

					If Math.Abs(CurrentRecord.DeferredBalance) > 0.00000001 And Math.Abs(CurrentRecord.DeferredBalance) < maxValue Then
						DeferredBalances(L) = CurrentRecord.DeferredBalance
					End If

					If Math.Abs(CurrentRecord.Accrual) > 0.00000001 And Math.Abs(CurrentRecord.Accrual) < maxValue Then
						Accruals(L) = CurrentRecord.Accrual
					End If

					If Math.Abs(CurrentRecord.AccruedAmount) > 0.00000001 And Math.Abs(CurrentRecord.AccruedAmount) < maxValue Then
						AccruedAmounts(L) = CurrentRecord.AccruedAmount
					End If

					If Math.Abs(CurrentRecord.AccruedTotal) > 0.00000001 And Math.Abs(CurrentRecord.AccruedTotal) < maxValue Then
						AccruedTotals(L) = CurrentRecord.AccruedTotal
					End If

					recordNumber = recordNumber + 1
				Next L
				FileClose(FileHandle)
			End If

			' The extension file is read only when the fallback file was opened and CurrentIndex
			' passed 50. Otherwise overflowFlag is still 0 from its declaration.
			ConfigFileLoader.ReportPath = BasePath & StringTable.drh(1771165131)
			If (FileOrDirectoryExists(ConfigFileLoader.ReportPath)) And (overflowFlag = 1) Then
				' This reuses the handle number closed just above. The record length comes from
				' Marshal.SizeOf rather than Len.
				FileOpen(FileHandle, ConfigFileLoader.ReportPath, OpenMode.Random, OpenAccess.Default, OpenShare.Default, Marshal.SizeOf(CurrentRecord))

				If CurrentIndex > 50 Then
					upperIndex = 50
					overflowFlag = 1
				Else
					upperIndex = CurrentIndex
				End If

				' The extension file holds 25 records per item, and period 51 maps to the block's
				' first record. For example, ActiveIndex 2 starts at record 26.
				recordNumber = 25 * (ActiveIndex - 1) + 1
				For L = 51 To CurrentIndex

					FileGet(FileHandle, CurrentRecord, recordNumber)

					' Unlike the two files above, values here are checked only for being non-zero;
					' no upper bound is applied.
					If Math.Abs(CurrentRecord.Balance) > 0.00000001 Then
						Balances(L) = CurrentRecord.Balance
					End If

					If Math.Abs(CurrentRecord.RateFactor) > 0.00000001 Then
						RateFactors(L) = CurrentRecord.RateFactor
					End If

					If Math.Abs(CurrentRecord.FallbackPrice) > 0.00000001 Then
						FallbackPrices(L) = CurrentRecord.FallbackPrice
					End If

					If Math.Abs(CurrentRecord.Denominator) > 0.00000001 Then
						Denominators(L) = CurrentRecord.Denominator
					End If

					If Math.Abs(CurrentRecord.Activity) > 0.00000001 Then
						Activities(L) = CurrentRecord.Activity
					End If

					If Math.Abs(CurrentRecord.Multiplier2) > 0.00000001 Then
						Multipliers2(L) = CurrentRecord.Multiplier2
					End If

					If Math.Abs(CurrentRecord.PrincipalBalance) > 0.00000001 Then
						PrincipalBalances(L) = CurrentRecord.PrincipalBalance
					End If

					If Math.Abs(CurrentRecord.Ratio) > 0.00000001 Then
						Ratios(L) = CurrentRecord.Ratio
					End If

					If Math.Abs(CurrentRecord.Amount) > 0.00000001 Then
						Amounts(L) = CurrentRecord.Amount
					End If

					If Math.Abs(CurrentRecord.Balance2) > 0.00000001 Then
						Balances2(L) = CurrentRecord.Balance2
					End If

					If Math.Abs(CurrentRecord.Payment) > 0.00000001 Then
						Payments(L) = CurrentRecord.Payment
					End If

					If Math.Abs(CurrentRecord.InterestAmount) > 0.00000001 Then
						InterestAmounts(L) = CurrentRecord.InterestAmount
					End If

					If Math.Abs(CurrentRecord.EndingBalance) > 0.00000001 Then
						EndingBalances(L) = CurrentRecord.EndingBalance
					End If

					If Math.Abs(CurrentRecord.DeferredBalance) > 0.00000001 Then
						DeferredBalances(L) = CurrentRecord.DeferredBalance
					End If

					If Math.Abs(CurrentRecord.Accrual) > 0.00000001 Then
						Accruals(L) = CurrentRecord.Accrual
					End If

					If Math.Abs(CurrentRecord.AccruedAmount) > 0.00000001 Then
						AccruedAmounts(L) = CurrentRecord.AccruedAmount
					End If

					If Math.Abs(CurrentRecord.AccruedTotal) > 0.00000001 Then
						AccruedTotals(L) = CurrentRecord.AccruedTotal
					End If

					recordNumber = recordNumber + 1
				Next L
				FileClose(FileHandle)
			End If


		End If

		' Normal exit, so execution does not fall into the handler.
		Exit Sub
LoadRecordsError:
		' A non-zero balance in the item's first period means loading had already begun. The error
		' is then reported, and every array is cleared, so no item is left half loaded.
		If Math.Abs(Balances(ItemGroups(ActiveIndex))) > 0.00000001 Then
			' The message includes the item number, the InputLines entry at the current loop index
			' L, and the text of the error that was raised.
			ConfigFileLoader.ErrorMessage = StringTable.drh(1771147158) & Trim(Str(ActiveIndex)) & StringTable.drh(1771147208) & InputLines(L) & StringTable.drh(1771166221) & ErrorToString(0)

			For L = 1 To CurrentIndex
				Balances(L) = 0.0#
				RateFactors(L) = 0.0!
				FallbackPrices(L) = 0.0!
				Denominators(L) = 0.0#
				Activities(L) = 0.0#
				Multipliers2(L) = 0.0!
				PrincipalBalances(L) = 0.0#
				Ratios(L) = 0.0!
				Amounts(L) = 0.0#
				Reading10(L) = 0.0!
				FeeBalances(L) = 0.0#
				Balances2(L) = 0.0#
				Payments(L) = 0.0#
				InterestAmounts(L) = 0.0#
				EndingBalances(L) = 0.0#
				DeferredBalances(L) = 0.0#
				Accruals(L) = 0.0#
				AccruedAmounts(L) = 0.0#
				AccruedTotals(L) = 0.0#
				Reading20(L) = 0.0#
				Credits(L) = 0.0#
			Next L
			FileClose(FileHandle)
		Else
			' Before any balance is loaded, for example when FileLen fails on a missing file,
			' execution continues at the statement after the one that failed.
			Resume Next
		End If
	End Sub

	''' <summary>
	''' The item's first period for the report builders: its ItemGroups entry, taken as 1 when outside
	''' 1 to 100 (WriteReport's rule), without writing it back, since LoadRecords and SaveRecords lay the
	''' records out from ItemGroups.
	''' </summary>
	Function FirstPeriod(ByVal item As Integer) As Integer
		' Examples: 0 or 101 gives 1, and 12 gives 12.
		Return If(ItemGroups(item) <= 0 Or ItemGroups(item) > 100, 1, ItemGroups(item))
	End Function

	''' <summary>
	''' Builds a format pattern sized to the value's integer digits, applies it through
	''' FormHelpers.FormatValue, then removes one leading "0" character and any leading spaces.
	''' </summary>
	Function FormatNumber(value As Double, decimals As Integer) As String
		Dim result As String
		Dim pattern As String
		Dim decimalPart As String
		Dim digits As Integer

		digits = 1

		' Counts the digits before the decimal point, with a minimum of 1. For 1234.5 the loop
		' stops at digits = 4, since 1234.5 < 10^4. The 0.000001 tolerance makes 9.9999995 count
		' as two digits.
		While Math.Abs(value) + 0.000001 >= 10 ^ digits
			digits = digits + 1
		End While


		' With zero decimals the first character of the table string is dropped; otherwise the
		' whole string is kept.
		decimalPart = Mid(StringTable.drh(1771158524), IIf(decimals = 0, 1, 0) + 1)


		' The sign picks the start position in the prefix string: negative starts at character 1,
		' zero at 2 and positive at 3. StrDup repeats only the first character of its string
		' argument, digits + 1 times for the integer part and decimals times after the separator.
		pattern = Mid(StringTable.drh(1771146998), Math.Sign(value) + 2) + StrDup(digits + 1, StringTable.drh(1771147204)) + decimalPart + StrDup(decimals, StringTable.drh(1771147204))

		pattern = FormHelpers.FormatValue(value, pattern)

		' One extra integer placeholder is always added, so a leading "0" character (code 48) is
		' stripped once.
		If Asc(pattern) = 48 Then pattern = Mid(pattern, 2)

		result = LTrim(pattern)
		Return result
	End Function

End Module
