' Holds the application's shared state and the routines that set it up, save it and restore it.
' The public fields carry input matrices, sample and species selections, run results, display
' flags and the cfg settings collection, which all routines here read or write. Init resets the
' arrays, writes default settings, archives ME2.LOG and builds and binds the constraints table, so
' it runs before the constraints grid is used. BlockLengthCalc and its helpers FindCorrels,
' GetMaxVals and Lam derive a stationary-bootstrap block length from lagged autocovariances. The
' Store and Get routines turn categories, sample flags, factor names and site choices into plain
' strings in cfg and back again.
Imports System.Configuration
Imports System.IO
Imports System.Data.OleDb
Imports Extreme
Imports Extreme.Statistics
Imports Extreme.Statistics.Distributions
Imports Extreme.Statistics.Tests
Imports Excel = Bytescout.Spreadsheet

Partial Module Module1

#Region "Variables"

    Private Const debugMode As Boolean = False

    ''' <summary>
    ''' Settings store with string values; each Store routine removes a key before adding it again,
    ''' and the Get routines treat a Nothing lookup as "never saved".
    ''' </summary>
    Public cfg As New KeyValueConfigurationCollection
    ''' <summary>
    ''' Backing field for dirtyCfgData; writing it directly skips the label update done by the
    ''' property setter.
    ''' </summary>
    Public m_dirtyCfgData As Boolean
    Public me2exeName As String = "me2gfP4_1345c4.exe"
    Public scriptName As String = "PMF_bs_6f8xx_sealed_GUI"
    Public outputFileType As FileType = FileType.TXT
    Public runType As rnType = rnType.Base
    Public currentSpeciesName As String = ""
    Public dtFactorNames As New DataTable("FactorNames")
    Public userFactorNames As Boolean = False
    Public graphDirty As Boolean = False
    Public currentSubTab As String = "tpgDataFiles"
    Public currentRunConverged As Boolean
    Public minQrobustRun As Integer
    Public currentSpecies As Integer
    Public currentModSpecies As Integer
    Public currentFactor As Integer
    Public lastRightClick As String
    Public numFpeakRuns As Integer = 0
    Public currentRun As Integer
    Public currentFpeak As Integer
    Public currentFpeakRun As Integer
    ''' <summary>
    ''' These selections start at -1, before any base run has been chosen.
    ''' </summary>
    Public selectedBootBaseRun As Integer = -1
    Public selectedFpeakBaseRun As Integer = -1
    Public selectedConstrainedBaseRun As Integer = -1
    Public constrainedBaseRun As Integer = -1
    Public baseSeed1 As Integer
    Public baseSeed2 As Integer
    Public baseSeed3 As Integer
    Public baseSeed4 As Integer
    Public baseSeed5 As Integer
    Public zoomMode As Boolean = False
    Public zoomModeProfiles As Boolean = False
    Public zoomMinTime As Date
    Public zoomMaxTime As Date
    Public zoomMinIndex As Integer
    Public zoomMinSpecies As Integer
    Public zoomMaxSpecies As Integer
    Public numProfileSpecies As Integer
    Public factorColors() As System.Drawing.Color

    ' Date/Time formatting
    Public dateFormat As String = "MM/dd/yy"
    Public timeFormat As String = "HH:mm"
    Public isEuroFormat As Object = False

    ' MISSING VALUE FLAG
    Public missingValue As Single = -999.0
    Public excludeMVSamples As Boolean = True
    Public beginTime As Boolean = True

    ' Array of averages of FPEAK runs in de-permuted O-F order
    Public valFpeak(5) As Single

    Public haveIDs As Boolean = False
    Public haveDates As Boolean = False
    Public haveTimes As Boolean = False
    Public haveUnits As Boolean = False
    Public unorderedDates As Boolean = False
    Public duplicateDates As Boolean = False
    Public filteredSpecies As New ArrayList
    Public defaultDQ As Single = 10.0
    Public defaultPercentDQ As Single = 0.5
    Public bsDispNumCases As Short = 0
    Public bsDispDQ As Single = 0.0
    Public bsDispNumDQ As Single = 0.0
    Public bsDispNumSwapsBF As Single = 0.0
    Public bsDispNumSwapsD As Single = 0.0
    Public dispErrorCode As Short = 0
    Public dispDQ As Single = 0.0
    Public constrainedBSDispNumCases As Short = 0
    Public constrainedBSDispDQ As Single = 0.0
    Public constrainedDispErrorCode As Short = 0
    Public constrainedDispDQ As Single = 0.0
    Public constraints As New DataTable
    Public haveConData As Boolean = False
    Public haveUncData As Boolean = False
    Public haveBaseResults As Boolean = False
    Public haveBootResults As Boolean = False
    Public haveFpeakResults As Boolean = False
    Public haveFpeakBootResults As Boolean = False
    Public haveConstrainedResults As Boolean = False
    Public haveConstrainedBootResults As Boolean = False
    Public haveBaseDISPResults As Boolean = False
    Public haveBaseBSDISPResults As Boolean = False
    Public haveConstrainedBSDISPResults As Boolean = False
    Public haveConstrainedDISPResults As Boolean = False
    Public modelRunning As Boolean = False
    Public neverMind As Boolean = False
    Public loadingFromConfig As Boolean = False
    Public runInProgress As Boolean = False
    Public inputDataAnalyzed As Boolean = False
    Public useMassUnits As Boolean = False

    ' Arrays to hold input data read from screen
    Public species() As speciesType
    Public numModSpecies As Integer
    ''' <summary>
    ''' Filled by GetCats with one byte per character of the saved "categories" string.
    ''' </summary>
    Public savedCategories() As Byte
    Public allTimes() As Date
    ''' <summary>
    ''' One flag per sample; StoreSamples writes it to cfg as "1"/"0" characters and GetSamples
    ''' rebuilds it.
    ''' </summary>
    Public modSample() As Boolean
    Public selSample() As Boolean
    Public selSpecies() As Boolean
    Public mvSample() As Boolean
    Public sampleID() As String
    Public OriginalSampleID() As String
    Public sampleDT() As Date
    Public sampleIDDT() As String
    Public modTimes() As Date
    Public selTimes() As Boolean
    ''' <summary>
    ''' Recounted by GetSamples as the number of True entries in modSample.
    ''' </summary>
    Public numModTimes As Integer
    Public numModeledTimes As Integer
    Public selFpeak() As Boolean
    Public idCol As Byte
    Public dtCol As Byte
    Public con(,) As Double
    Public unc(,) As Double
    Public TotalCon(,) As Double
    Public TotalUnc(,) As Double
    Public totalAllTimes() As Date
    Public totalModSample() As Boolean
    Public totalMvSample() As Boolean
    Public totalSampleID() As String
    Public totalSampleDT() As Date
    Public totalSampleIDDT() As String
    Public totalSelSample() As Boolean
    Public mv(,) As Boolean
    Public modCon(,) As Double
    Public modUnc(,) As Double
    Public modSpeciesNames() As String
    Public modSpecies() As String
    Public modSampleID() As String
    Public modSampleDT() As Date
    Public modSampleIDDT() As String
    Public selectedPointIndex As New ArrayList
    Public selectedSpeciesIndex As New ArrayList
    Public selectedSampleIndex As New ArrayList
    Public pointBox As Boolean = False
    Public obsMin() As Double
    Public obsMax() As Double
    Public speciesColumnArray() As Integer

    Public selectedConWorksheet As Integer
    Public selectedUncWorksheet As Integer

    Public base() As baseResultsType
    Public fpeak() As baseResultsType
    Public constrained() As baseResultsType
    Public scaledResidSumSqrs(,,) As Double
    Public scaledResidSumSumSqrs(,) As Double

    Public boot() As bootResultsType
    Public fpeakBoot() As bootResultsType
    Public constrainedBoot() As bootResultsType
    Public bootBaseFactorMatrix(,) As Integer
    Public FpeakBootBaseFactorMatrix(,) As Integer
    Public ConstrainedBootBaseFactorMatrix(,) As Integer
    Public numBootRunsConverged As Integer
    Public numFpeakBootRunsConverged As Integer
    Public numConstrainedBootRunsConverged As Integer

    Public currentRegressionLine As String = ""

    Public bs() As ErrEstResultsType
    Public bsDisp() As ErrEstResultsType
    Public disp() As ErrEstResultsType
    Public fpeakBS() As ErrEstResultsType
    Public constrainedBS() As ErrEstResultsType
    Public constrainedBSDisp() As ErrEstResultsType
    Public constrainedDISP() As ErrEstResultsType
    Public bsDispSwaps() As Short
    Public dispSwaps() As Short
    Public constrainedBSDispSwaps() As Short
    Public constrainedDispSwaps() As Short

    Public lastPointIndex As Integer

    Public currentGraphData() As structCurrentGraph
    Public baseRunStatsConc(,) As runStatsType
    Public baseRunStatsPSS(,) As runStatsType
    Public baseRunStatsPTV(,) As runStatsType

    Public showQQexp As Boolean = False
    Public showConstrainedQQexp As Boolean = False
    Public showConstrainedPoints As Boolean = True
    Public showConstrainedBasePoints As Boolean = False
    Public showConstrainedDeltaLines As Boolean = False
    Public showFpeakPoints As Boolean = True
    Public showFpeakBasePoints As Boolean = False
    Public showFpeakDeltaLines As Boolean = False

    ''' <summary>
    ''' The setter shows Main's lblDirtyConfig label whenever the value is True, so marking settings
    ''' changed is always visible.
    ''' </summary>
    Public Property dirtyCfgData() As Boolean
        Get
            Return m_dirtyCfgData
        End Get
        Set(ByVal value As Boolean)
            Main.lblDirtyConfig.Visible = value
            m_dirtyCfgData = value
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Resets the input arrays, writes the default factor and bootstrap-run settings, archives
    ''' ME2.LOG, builds the constraints table and binds it to its grid, then styles the grid headers
    ''' and cells.
    ''' </summary>
    Public Sub Init(ByVal e As System.EventArgs)

        ' Each array gets upper bound 0, so it holds one element and Length is 1, not 0.
        ReDim species(0)
        ReDim allTimes(0)
        ReDim modSample(0)
        ReDim mvSample(0)
        ReDim selSample(0)
        ReDim con(0, 0)
        ReDim mv(0, 0)
        ReDim unc(0, 0)
        ' Species counters start at 0 while the run and factor counters start at 1.
        currentSpecies = 0
        currentModSpecies = 0
        currentRun = 1
        currentFactor = 1

        ' USER-SET DEFAULT OPTIONS
        cfg.Remove("numBaseFactors")
        ' Remove then Add overwrites any saved value, so these defaults replace whatever cfg held:
        ' 6 factors and 20 bootstrap runs.
        cfg.Add("numBaseFactors", 6)
        cfg.Remove("numBootRuns")
        cfg.Add("numBootRuns", 20)

        Main.tcMain.SelectedTab = Main.tcMain.TabPages("tpgInputData")

        ' Archive current ME2 log file (if it exists)

        If File.Exists(Application.StartupPath & "\ME2.LOG") Then

            ' Overwrite is True, so only one archived copy is kept; the delete leaves no ME2.LOG
            ' until something writes it again.
            File.Copy(Application.StartupPath & "\ME2.LOG", Application.StartupPath & "\ME2 - Copy.LOG", True)
            File.Delete(Application.StartupPath & "\ME2.LOG")

        End If

        ' Create DataTable to hold constraint definitions
        constraints.Columns.Add("Type", GetType(System.String))
        ' DataTable.Columns.Add rejects a duplicate column name, so Init can build this table only
        ' once per process.
        constraints.Columns.Add("FactorName", GetType(System.String))
        constraints.Columns.Add("FactorIndex", GetType(System.Int16))
        constraints.Columns.Add("ModTime", GetType(System.DateTime))
        constraints.Columns.Add("ModTimeIndex", GetType(System.Int16))
        constraints.Columns.Add("SpeciesName", GetType(System.String))
        constraints.Columns.Add("SpeciesIndex", GetType(System.Int16))
        constraints.Columns.Add("Element", GetType(System.String))
        constraints.Columns.Add("OriginalValue", GetType(System.Single))
        constraints.Columns.Add("DisplayValue", GetType(System.String))
        constraints.Columns.Add("TargetValue", GetType(System.Single))
        constraints.Columns.Add("MinValue", GetType(System.Single))
        constraints.Columns.Add("MaxValue", GetType(System.Single))
        constraints.Columns.Add("dQ", GetType(System.String))

        ' Bind Constraints datagrid to datatable
        Main.dgvConstraints.AutoGenerateColumns = False
        ' With AutoGenerateColumns off, the grid shows only its own defined columns rather than
        ' one per table column.
        Main.dgvConstraints.DataSource = constraints

        ' Set initial values of progress bars
        Main.pgbRuns.Style = ProgressBarStyle.Blocks
        Main.pgbConstrainedRun.Style = ProgressBarStyle.Blocks

        ' Set style for grid headers
        Dim boldAlign As New DataGridViewCellStyle
        boldAlign.Alignment = DataGridViewContentAlignment.MiddleRight
        boldAlign.BackColor = SystemColors.Control
        boldAlign.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        boldAlign.ForeColor = SystemColors.WindowText
        boldAlign.SelectionBackColor = SystemColors.Highlight
        boldAlign.SelectionForeColor = SystemColors.HighlightText
        boldAlign.WrapMode = DataGridViewTriState.True
        Main.dgvConstraints.ColumnHeadersDefaultCellStyle = boldAlign
        Main.dgvConstrainedRuns.ColumnHeadersDefaultCellStyle = boldAlign
        Main.dgvExpressions.ColumnHeadersDefaultCellStyle = boldAlign

        ' Cloning is required: changing the shared instance would also restyle the headers already
        ' assigned above.
        boldAlign = boldAlign.Clone()
        boldAlign.BackColor = SystemColors.Window
        boldAlign.ForeColor = SystemColors.ControlText
        boldAlign.WrapMode = DataGridViewTriState.False
        Main.dgvConstraints.DefaultCellStyle = boldAlign
        Main.dgvExpressions.DefaultCellStyle = boldAlign

        Main.cmbDateFormat.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Finds the lag window where the normalized autocovariance of concentration divided by error
    ''' becomes small, turns it into a bandwidth A, weights the concentration autocovariances with
    ''' Lam over lags -A..A, and returns ceil(((D/G)^2)^(1/3) * M^(1/3)).
    ''' </summary>
    Public Function BlockLengthCalc(ByVal concData(,) As Double, ByVal uncertData(,) As Double, ByVal c3 As Single) As Integer

        ' Given the (M*N size) concData and uncertData matrices and the "c3" factor in the uncertainty
        '   algorithm, this routine returns the appropriate block length for the stationary bootstrap
        '   procedure.

        Dim M, N, lag, X, V, A As Integer
        Dim e, G, D As Double
        Dim rhoD(), numeratorArg(), denomArg(), gTilD(), gTilD2(), Xdata(), columnMeans() As Double
        Dim rhoComp(,) As Double
        Dim QVals(), kVals() As Integer

        ' Lags run along the first dimension (M rows); the N columns are averaged separately.
        M = concData.GetLength(0)
        N = concData.GetLength(1)

        ReDim rhoD(M - 1)
        ReDim rhoComp(M - 1, N - 1)
        ReDim Xdata(M - 1)
        ReDim columnMeans(N - 1)
        ReDim numeratorArg(M - 1)
        ReDim denomArg(N - 1)

        For u = 0 To N - 1

            'loop through the M observations of X at time u
            ReDim gTilD(M - 1)
            ReDim gTilD2(M - 1)

            For t = 0 To M - 1
                ' e combines uncertainty with a c3 share of concentration; it must be nonzero for
                ' the ratio stored in gTilD2 to be finite.
                e = uncertData(t, u) + c3 * concData(t, u)

                gTilD(t) = concData(t, u)
                gTilD2(t) = concData(t, u) / e
                rhoComp(t, u) = gTilD2(t)
            Next t
            'determine average for each site
            columnMeans(u) = Stats.Mean(gTilD)
            denomArg(u) = Stats.Mean(gTilD2)
        Next u


        ' rhoD holds the autocovariances of the raw concentrations; numeratorArg holds those of
        ' the concentration/error ratios.
        For lag = 0 To M - 1
            rhoD(lag) = FindCorrels(concData, columnMeans, lag, M, N)
            numeratorArg(lag) = FindCorrels(rhoComp, denomArg, lag, M, N)

            ' Xdata(j) is the largest |numeratorArg(i)/numeratorArg(0)| for i = j..j+4, so it is
            ' filled only once five lags exist; Xdata(0) is at least 1 because it includes lag 0.
            If lag >= 4 Then
                Xdata(lag - 4) = GetMaxVals(numeratorArg, lag - 4, lag)
            End If
        Next lag

        ' Fallback bandwidth of floor(cube root of M); for M = 100 that is 4.
        V = Math.Floor(M ^ (1 / 3))
        'first lag whose correlation is no longer significant
        X = 0
        While X <= M - 1
            ' Threshold 2*sqrt(log10(M-1)/M): for M = 100 it is about 0.283, and V becomes the
            ' first window start below it.
            If Xdata(X) < 2 * Math.Sqrt(Math.Log10(M - 1) / M) Then
                V = X
                Exit While
            End If
            X = X + 1
        End While
        ' Bandwidth A = 2(V+1) capped at M-1; V = 3 gives A = 8 when M > 9.
        A = Math.Min(2 * (V + 1), M - 1)
        ' QVals runs from -A to A; kVals holds |q| as the rhoD lag index, e.g. A = 2 gives QVals
        ' -2..2 and kVals 2,1,0,1,2.
        ReDim QVals(2 * A)
        QVals(0) = -1 * A
        For q = 1 To 2 * A
            QVals(q) = QVals(q - 1) + 1
        Next
        ReDim kVals(2 * A)
        For kIndx As Integer = 0 To 2 * A
            If kIndx <= A Then
                kVals(kIndx) = A - kIndx
            Else
                kVals(kIndx) = kIndx - A
            End If
        Next
        'G and D estimated from appropriate rho(k)
        G = 0
        D = 0
        For k = 0 To 2 * A
            ' G sums Lam-weighted autocovariances; D weights each term by |q| as well.
            G = G + Lam((QVals(k)) / A) * rhoD(kVals(k))
            D = D + Lam((QVals(k)) / A) * (Math.Abs((QVals(k))) * rhoD(kVals(k)))
        Next

        ' Example: D/G = 2 and M = 100 give 4^(1/3) * 100^(1/3) ≈ 1.587 * 4.642 ≈ 7.37, rounded up
        ' to 8.
        BlockLengthCalc = Math.Ceiling(((D / G) ^ 2) ^ (1 / 3) * M ^ (1 / 3))

    End Function

    ''' <summary>
    ''' Returns the largest absolute ratio correlVals(i)/correlVals(0) for i from lowerLimit to
    ''' upperLimit inclusive, so values are normalized by the lag-0 entry, which must be nonzero.
    ''' </summary>
    Public Function GetMaxVals(ByVal correlVals() As Double, ByVal lowerLimit As Integer, ByVal upperLimit As Integer)

        Dim maxVal As Double
        Dim i As Integer
        maxVal = Math.Abs(correlVals(lowerLimit) / correlVals(0))
        For i = lowerLimit + 1 To upperLimit
            maxVal = Math.Max(maxVal, Math.Abs(correlVals(i) / correlVals(0)))
        Next i
        Return maxVal

    End Function

    ''' <summary>
    ''' Sums products of column-mean deviations for row pairs (i, i+k) and divides every term by M*N
    ''' rather than by the pair count, so larger lags shrink toward zero. Example: one column 1,2,3
    ''' with mean 2 gives 2/3 at k = 0 and 0 at k = 1.
    ''' </summary>
    Public Function FindCorrels(ByVal inputData(,) As Double, ByVal averageVal() As Double, ByVal k As Integer, ByVal M As Integer, ByVal N As Integer) As Double

        Dim corrCoeff As Double = 0.0
        Dim i, j As Integer

        For i = 0 To M - k - 1

            For j = 0 To N - 1

                corrCoeff = corrCoeff + (inputData(i, j) - averageVal(j)) * (inputData(i + k, j) - averageVal(j)) / (M * N)

            Next j

        Next i

        Return corrCoeff

    End Function

    ''' <summary>
    ''' Flat-top weight: 1 for |jj| &lt; 0.5, 2(1-|jj|) for 0.5 &lt;= |jj| &lt;= 1, and 0 beyond;
    ''' negation turns VB's True (-1) into 1. For example, jj = 0.75 gives 0.5.
    ''' </summary>
    Public Function Lam(ByVal jj As Double) As Double

        ' Weighting function for bootstrap procedure
        Lam = (-(Math.Abs(jj) >= 0)) * (-(Math.Abs(jj) < (1 / 2))) + 2 * (1 - Math.Abs(jj)) * (-(Math.Abs(jj) >= 1 / 2)) * (-(Math.Abs(jj) <= 1))

    End Function

    ''' <summary>
    ''' Concatenates each species' category text; GetCats parses one character per entry, so a
    ''' category whose text is longer than one character would not read back as one value.
    ''' </summary>
    Public Sub StoreCats()

        ' Function to store selected species category choices from the model input data such that
        '   when the user returns to the model, the same category assignments are present

        Dim n As Integer
        Dim s As String = ""

        For n = 0 To species.Length - 1

            s = s & species(n).category.ToString

        Next

        cfg.Remove("categories")
        cfg.Add("categories", s)

    End Sub

    Public Sub GetCats()

        ' Function to return species category assignments

        Dim s As String
        Dim n As Integer

        ' With no saved key, savedCategories is left as it was.
        If IsNothing(cfg("categories")) Then Exit Sub

        s = cfg("categories").Value

        n = 0
        ' An empty string gives ReDim(-1), a zero-length array.
        ReDim savedCategories(s.Length - 1)

        For Each ch As Char In s
            ' Val turns a digit character into its number and any other character into 0.
            savedCategories(n) = Val(ch)
            n = n + 1
        Next

    End Sub

    Public Sub StoreSamples()

        ' Function to store selected sample selections from the model run such that
        '   when the user returns to the model, the same sample selections are present

        Dim n As Integer
        Dim s As String = ""

        For n = 0 To modSample.Length - 1

            ' VB's True converts to -1, so negating gives 1 and False gives 0; flags True, False,
            ' True are stored as "101".
            s = s & (CInt(-(modSample(n)))).ToString

        Next

        cfg.Remove("samples")
        cfg.Add("samples", s)

    End Sub

    Public Sub GetSamples()

        Dim n As Integer
        Dim s As String

        If IsNothing(cfg("samples")) Then Exit Sub

        s = cfg("samples").Value

        n = 0
        numModTimes = 0

        ReDim modSample(s.Length - 1)

        For Each ch As Char In s

            ' Reverses StoreSamples: "1" gives Val 1, negated to -1, which CBool reads as True;
            ' "0" gives False, and any nonzero digit also counts as True.
            modSample(n) = CBool(-(Val(ch)))
            If modSample(n) Then
                numModTimes = numModTimes + 1
            End If
            n = n + 1

        Next

    End Sub

    ''' <summary>
    ''' Flattens dtFactorNames row by row into one "|"-joined string; the table must hold no more
    ''' cells than numBaseFactors times numBaseRuns, and a name containing "|" would split apart
    ''' when GetFactorNames restores it.
    ''' </summary>
    Public Sub StoreFactorNames()

        Dim factorNameArray() As String
        Dim factorNameString As String
        Dim n As Short
        Dim i, j As Integer

        If dtFactorNames.Rows.Count = 0 Then Exit Sub
        If IsNothing(cfg("numBaseFactors")) Then Exit Sub

        ' When numBaseRuns has never been saved, i becomes 1 and the empty Then branch below
        ' stores nothing.
        If IsNothing(cfg("numBaseRuns")) Then
            i = 1
        Else
            i = 0
        End If

        If i Then
        Else
            n = 0
            ReDim factorNameArray((cfg("numBaseFactors").Value * cfg("numBaseRuns").Value) - 1)
            For Each dr As DataRow In dtFactorNames.Rows
                For j = 0 To dtFactorNames.Columns.Count - 1
                    factorNameArray(n) = dr(j)
                    n = n + 1
                Next
            Next
            factorNameString = Join(factorNameArray, "|")
            cfg.Remove("factorNames")
            cfg.Add("factorNames", factorNameString)
        End If


    End Sub


    ''' <summary>
    ''' Updates the config database with the selected sites.
    ''' </summary>
    ''' 

    Public Sub StoreSelectedSites()


        ' Saves the text of every checked site joined by commas; with nothing checked the stored
        ' value is an empty string.
        Dim sites As New List(Of String)
        'get the checked values in the code
        For Each itm As Object In Main.SelectedSiteListBox.CheckedItems
            sites.Add(itm.ToString)
        Next

        'join the array of strings by "," to form one string to store
        Dim site_arr As String = String.Join(",", sites.ToArray)

        cfg.Remove("selectedSites")
        cfg.Add("selectedSites", site_arr)


    End Sub


    ''' <summary>
    ''' Splits the saved "|"-joined names and copies them row-major into dtFactorNames, run m and
    ''' factor n taking entry m*numBaseFactors + n; e.g. 2 runs of 3 factors turn "a|b|c|d|e|f" into
    ''' rows a,b,c and d,e,f.
    ''' </summary>
    Public Sub GetFactorNames()

        Dim factorNameArray() As String
        Dim factorNameString As String
        Dim i As Short
        Dim m, n As Integer


        ' Names are restored only when the key exists and is not empty; otherwise i stays 1 and
        ' nothing changes.
        If Not IsNothing(cfg("factorNames")) AndAlso cfg("factorNames").Value <> "" Then
            i = 0
        Else
            i = 1
        End If

        If i Then
        Else

            factorNameString = cfg("factorNames").Value
            factorNameArray = factorNameString.Split("|")

            RebuildFactorNames()
            UpdateFactorNamesGrid()

            ' Requires numBaseRuns to be saved too; if the count of saved names differs from runs
            ' times factors, the names are ignored and userFactorNames keeps its value.
            If factorNameArray.Length = cfg("numBaseRuns").Value * cfg("numBaseFactors").Value Then
                i = 0
                For m = 0 To cfg("numBaseRuns").Value - 1
                    For n = 0 To cfg("numBaseFactors").Value - 1
                        dtFactorNames.Rows(m)(n) = factorNameArray(i)
                        i = i + 1
                    Next
                Next
                ' Runs a second time so the grid reflects the names just copied into the table.
                UpdateFactorNamesGrid()
                userFactorNames = True

            End If

        End If


    End Sub

#End Region

End Module
