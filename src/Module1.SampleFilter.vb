' Narrows the loaded samples to the sites checked in the site list box, rebuilding the working
' sample arrays and the concentration and uncertainty matrices from the full-length "total"
' arrays. FilterSamples first syncs the "all sites" checkbox and hides or restores the dependent
' tabs. It then writes the current modSample and mvSample flags back into the total arrays so they
' survive refiltering, and copies the rows of checked sites in their original order.
' GetSpeciesColumnIndex separately picks the header columns that are neither the selected
' date-time column nor the selected site column.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Windows.Forms
Imports System.Reflection
Imports Extreme.Numerics.FFT


Partial Module Module1

  '========================================================================================
  '   modMDL (Model Source)
  '========================================================================================

  
  Private Function GetSpeciesColumnIndex(firstLine As String()) As Integer()

    ' The selected combo-box indexes are used directly as column positions in the header row.
    Dim currentDT = main.DateTimeComboBox.SelectedIndex
    Dim currentSampleID = main.SiteComboBox.SelectedIndex
    Dim i As Integer
    Dim numSpecies As Integer = 0
    Dim columnList As New List(Of Integer)

    ' Every other column counts as a species; for example, five columns with date-time at 0 and
    ' site at 1 give {2, 3, 4}.
    For i = 0 To (firstLine.Length - 1)
      If (i <> currentDT And i <> currentSampleID)
        columnList.Add(i)
        numSpecies += 1
      End If
    Next

    Dim columnArray(numSpecies) As Integer
    columnArray = columnList.ToArray
    Return columnArray 

  End Function

  Public Function FilterSamples()
    Dim i, j, k, n, m, checkedCount As Integer
    Dim ckdCount = main.SelectedSiteListBox.CheckedItems.Count
    Dim allCount = main.SelectedSiteListBox.Items.Count

    ' The "all" box is checked only when every listed site is checked.
    If ckdCount <> allCount Then
      main.SiteListAll.Checked = False
    Else
      main.SiteListAll.Checked = True
    End If

    Dim CheckedList = New List(Of String)
    checkedCount = 0

    'Fill string list with sampleIDs of checked items
    For Each val As Object In main.SelectedSiteListBox.CheckedItems
      CheckedList.Add(val.ToString)
      checkedCount += 1
    Next

    'If no sites are checked
    If checkedCount = 0 Then 
      main.tcInputData.TabPages.Remove(main.tpgConcentrationUncertainty)
      main.tcInputData.TabPages.Remove(main.tpgConcentrationScatterPlot)
      main.tcInputData.TabPages.Remove(main.tpgConcentrationTimeSeries)
      main.tcInputData.TabPages.Remove(main.tpgDataExceptions)
      main.tcModelExecution.TabPages.Remove(main.tpgBaseModelResults)
      main.tcMain.TabPages.Remove(main.tpgModelExecution)
      main.tcMain.TabPages.Remove(main.tpgRotationalTools)
    Else
      ' Pages are reinserted at fixed positions so they come back in the same order, while the
      ' base results and rotational tools pages are not restored here.
      If Not main.tcInputData.TabPages.Contains(main.tpgConcentrationUncertainty) Then main.tcInputData.TabPages.Insert(1, main.tpgConcentrationUncertainty)
      If Not main.tcInputData.TabPages.Contains(main.tpgConcentrationScatterPlot) Then main.tcInputData.TabPages.Insert(2, main.tpgConcentrationScatterPlot)
      If Not main.tcInputData.TabPages.Contains(main.tpgConcentrationTimeSeries) Then main.tcInputData.TabPages.Insert(3, main.tpgConcentrationTimeSeries)
      If Not main.tcInputData.TabPages.Contains(main.tpgDataExceptions) Then main.tcInputData.TabPages.Insert(4, main.tpgDataExceptions)
      If Not main.tcMain.TabPages.Contains(main.tpgModelExecution) Then main.tcMain.TabPages.Insert(1, main.tpgModelExecution)
    End If

    Dim realTimes = New List(Of Date)
    Dim realModSample = New List(Of Boolean)
    Dim realmvSample = New List(Of Boolean)
    Dim realSampleID = New List(Of String)
    Dim realSampleDT = New List(Of Date)
    Dim realSampleIDDT = New List(Of String)
    Dim realSelSample = New List(Of Boolean)

    ' Writes the current flags back onto the matching rows of the full-length arrays before they
    ' are filtered again; filtered rows keep the order of the full arrays.
    If modSample.Length = totalModSample.Length Then
      Array.Copy(modSample, totalModSample, modSample.Length)

      Array.Copy(mvSample, totalmvSample, mvSample.Length)
    Else
      ' Lengths differ, so the previous filtered rows are matched to the full rows by sample
      ' ID/date-time. This relies on filtered rows keeping the full arrays' order, since j
      ' advances only on a match.
      j = 0
      For i = 0 To (totalModSample.Length - 1)
        If j < modSample.Length AndAlso j < sampleIDDT.Length AndAlso totalSampleIDDT(i) = sampleIDDT(j) Then
          totalModSample(i) = modSample(j)
          totalmvSample(i) = mvSample(j)
          j += 1
        End If
      Next
    End If

    numModTimes = 0

    'Loop through all SampleIDs, add to lists if corresponding check item exists 
    'numModTimes says how many check items were true
    For i = 0 To (OriginalSampleID.Length - 1)
      ' numModTimes ends as the number of kept rows and sizes the matrices below.
      If CheckedList.Contains(OriginalSampleID(i)) Then 
  realTimes.Add(totalAllTimes(i))
  realModSample.Add(totalModSample(i))
  realmvSample.Add(totalmvSample(i))
  realSampleID.Add(OriginalSampleID(i))
  realSampleDT.Add(totalSampleDT(i))
  realSampleIDDT.Add(totalSampleIDDT(i))
  realSelSample.Add(totalSelSample(i))
  numModTimes += 1
      End If
    Next

    'reset species counter to 0
    For j = 0 To (speciesColumnArray.Length - 1)
      species(j).nm = 0
    Next  

    ' With no kept rows, an upper bound of -1 gives empty rows.
    Dim dummyCon(numModTimes - 1, speciesColumnArray.Length - 1) As Double
    Dim dummyUnc(numModTimes - 1, speciesColumnArray.Length - 1) As Double

    ' k starts at 0 and is the next free row of the filtered matrices, so rows stay in their
    ' full-array order.
    For m = 0 To (OriginalSampleID.Length - 1)
      If CheckedList.Contains(totalSampleID(m)) Then
        For n = 0 To (speciesColumnArray.Length - 1)
  dummyCon(k, n) = TotalCon(m, n)
  dummyUnc(k, n) = TotalUnc(m, n)
  If TotalCon(m, n) <> missingValue Then
    species(n).nm += 1
  End If
        next 
        k += 1
      Else
        ' Non-missing values of unchecked rows are also counted, so nm reflects every sample, not
        ' only the filtered ones.
        For n = 0 To (speciesColumnArray.Length-1)
  If TotalCon(m,n) <> missingValue Then
    species(n).nm += 1
  End If
        next
      End If
    Next

    ' The ReDim is followed by assigning the filled matrix, so con ends up as dummyCon itself.
    ReDim con(numModTimes - 1, speciesColumnArray.Length - 1)
    con = dummyCon
    ReDim unc(numModTimes - 1, speciesColumnArray.Length - 1)
    unc = dummyUnc

    ReDim allTimes(realTimes.ToArray().Length - 1)
    ReDim modSample(realModSample.ToArray().Length - 1)
    ReDim mvSample(realmvSample.ToArray().Length - 1)
    ReDim sampleID(realSampleID.ToArray().Length - 1)
    ReDim sampleDT(realSampleDT.ToArray().Length - 1)
    ReDim sampleIDDT(realSampleIDDT.ToArray().Length - 1)
    ReDim selSample(realSelSample.ToArray().Length - 1)

    ' All seven arrays end with numModTimes entries, and index i refers to the same sample in
    ' each.
    allTimes = realTimes.ToArray()
    modSample = realModSample.ToArray()
    mvSample = realmvSample.ToArray()
    sampleID = realSampleID.ToArray()
    sampleDT = realSampleDT.ToArray()
    sampleIDDT = realSampleIDDT.ToArray()
    selSample = realSelSample.ToArray()

  End Function

End Module
