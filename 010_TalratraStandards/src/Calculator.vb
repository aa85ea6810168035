''' <summary>
''' Loads engineering standard tables (ISO fit tolerances, metric threads, center holes, fasteners,
''' threads and localization texts) from XML resources embedded in the executing assembly and serves
''' them through shared functions. The getters check a shared flag and run the matching loader when
''' it is not set, so each table is read from the assembly on demand. Thread and fastener loading
''' call GetLocalizationEntry for their label ids, which loads the localization table the first time
''' it is needed. GetTolerance combines a base tolerance width, a range offset and an optional delta
''' into lower and upper deviations. The metric thread and center hole dictionaries are built once
''' from their datasets, and later calls return the same instances.
''' </summary>
Public Class Calculator

  Private Shared sToleranceRanges As ToleranceRanges
  Private Shared sBaseTolerances As BaseTolerances
  Private Shared sMetricThreads As MetricThreads
  ''' <summary>
  ''' Built lazily by GetMetricThreads, keyed by MetricThread.Name; stays Nothing until the first
  ''' call.
  ''' </summary>
  Private Shared sMetricThreadList As Dictionary(Of String, MetricThread)
  Private Shared sCenterHoles As CenterHoles
  Private Shared sCenterHolesShapeBList As Dictionary(Of String, CenterHoleShapeB)
  Private Shared sCenterHolesShapeDList As Dictionary(Of String, CenterHoleShapeD)
  Private Shared sLocalizationList As List(Of LocalizationEntry)
  Private Shared sFastenerList As List(Of Fastener)
  Private Shared sThreadList As List(Of Thread)

  Private Shared IsInitalizedTolerances As Boolean = False
  Private Shared IsInitalizedMetricThreads As Boolean = False
  Private Shared IsInitalizedCenterHoles As Boolean = False
  Private Shared IsInitalizedLocalization As Boolean = False
  Private Shared IsInitalizedFasteners As Boolean = False
  Private Shared IsInitalizedThreads As Boolean = False

  ''' <summary>
  ''' Builds sThreadList from the embedded thread XML. A row is used only if every field in the
  ''' condition below is present; ThreadClass alone is optional.
  ''' </summary>
  Private Shared Sub InitalizeThreads()
    Dim xmlStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly _
                                                            .GetManifestResourceStream("Talratra.Standards.Threads.xml")
    Dim ds As New Threads
    ds.ReadXml(xmlStream)
    xmlStream.Close()

    sThreadList = New List(Of Thread)
    Dim loc As LocalizationEntry
    For Each row In ds._Threads
      If Not row.IsClassLocIdNull AndAlso _
         Not row.IsDepthNull AndAlso _
         Not row.IsNameNull AndAlso _
         Not row.IsRunoutNull AndAlso _
         Not row.IsSizeNull AndAlso _
         Not row.IsTPIPitchNull AndAlso _
         Not row.IsTypeNull AndAlso _
         Not row.Is_ClassNull Then

        loc = GetLocalizationEntry(row.ClassLocId)

        ' A missing ThreadClass becomes an empty string rather than skipping the row.
        Dim threadclass As String = ""
        If Not row.IsThreadClassNull Then
          threadclass = row.ThreadClass
        End If

        If loc IsNot Nothing Then
          Dim t As New Thread _
            (row._Class, loc, row.Type, row.Size, row.TPIPitch, row.Name, threadclass, row.Depth, row.Runout)

          ' Ids are compared case-insensitively, so "M6" and "m6" count as the same thread. A
          ' duplicate throws and stops the load, leaving the list holding only the threads added
          ' before it.
          If sThreadList.FirstOrDefault(Function(x) x.Id.Equals(t.Id, StringComparison.OrdinalIgnoreCase)) Is Nothing Then
            sThreadList.Add(t)
          Else
            Throw New Exception("ThreadId already used. [" & t.Id & "]")
          End If

        End If
      End If
    Next

  End Sub

  ''' <summary>
  ''' Builds sFastenerList from the embedded fastener XML, skipping rows that lack any required
  ''' field. There is no duplicate check, so repeated rows are all kept.
  ''' </summary>
  Private Shared Sub InitalizeFasteners()
    Dim xmlStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly _
                                                            .GetManifestResourceStream("Talratra.Standards.Fasteners.xml")
    Dim ds As New Fasteners
    ds.ReadXml(xmlStream)
    xmlStream.Close()

    sFastenerList = New List(Of Fastener)

    For Each row In ds._Fasteners
      If Not row.Is_ClassNull AndAlso _
         Not row.IsTypeNull AndAlso _
         Not row.IsClassLocIdNull AndAlso _
         Not row.IsTypeLocIdNull AndAlso _
         Not row.IsSizeNull AndAlso _
         Not row.IsShaftCloseNull AndAlso _
         Not row.IsShaftLooseNull AndAlso _
         Not row.IsShaftNormalNull AndAlso _
         Not row.IsHeadDepthAngleNull AndAlso _
         Not row.IsHeadDiameterNull AndAlso _
         Not row.IsHeadTypeNull Then

        ' Class and type each get their own localized label, looked up by separate ids.
        Dim loc_c As LocalizationEntry = GetLocalizationEntry(row.ClassLocId)
        Dim loc_t As LocalizationEntry = GetLocalizationEntry(row.TypeLocId)

        If loc_c IsNot Nothing AndAlso _
           loc_t IsNot Nothing Then

          Dim f As New Fastener(row._Class, row.Type, loc_c, loc_t, row.Size, row.ShaftClose, row.ShaftNormal, row.ShaftLoose, _
                                row.HeadDiameter, row.HeadDepthAngle, row.HeadType)

          sFastenerList.Add(f)

        End If
      End If
    Next

    IsInitalizedFasteners = True
  End Sub

  ''' <summary>
  ''' Loads the id/German/English text triples. Rows without all three values are dropped, so those
  ''' ids fall back to the placeholder entry in GetLocalizationEntry.
  ''' </summary>
  Private Shared Sub InitalizeLocalization()
    Dim xmlStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly _
                                                            .GetManifestResourceStream("Talratra.Standards.LocalizationStore.xml")
    Dim ds As New LocalizationStore
    ds.ReadXml(xmlStream)
    xmlStream.Close()

    sLocalizationList = New List(Of LocalizationEntry)

    For Each row In ds.Entries
      If Not row.IsIdNull AndAlso _
         Not row.IsDENull AndAlso _
         Not row.IsENNull Then

        Dim l As New LocalizationEntry(row.Id, row.DE, row.EN)
        sLocalizationList.Add(l)

      End If
    Next

    IsInitalizedLocalization = True
  End Sub

  ''' <summary>
  ''' Reads both tolerance datasets in one pass: base tolerance widths per IT grade, and the range
  ''' offsets and deltas per range name. GetTolerance needs both.
  ''' </summary>
  Private Shared Sub InitalizeTolerances()
    Dim xmlStream As IO.Stream
    xmlStream = System.Reflection.Assembly.GetExecutingAssembly _
                                          .GetManifestResourceStream("Talratra.Standards.BaseTolerances.xml")
    sBaseTolerances = New BaseTolerances
    sBaseTolerances.ReadXml(xmlStream)
    xmlStream.Close()

    xmlStream = System.Reflection.Assembly.GetExecutingAssembly _
                                          .GetManifestResourceStream("Talratra.Standards.ToleranceRanges.xml")
    sToleranceRanges = New ToleranceRanges
    sToleranceRanges.ReadXml(xmlStream, Data.XmlReadMode.Auto)
    xmlStream.Close()

    IsInitalizedTolerances = True
  End Sub

  Private Shared Sub InitalizeMetricThreads()
    Dim xmlStream As IO.Stream
    xmlStream = System.Reflection.Assembly.GetExecutingAssembly _
                                          .GetManifestResourceStream("Talratra.Standards.MetricThreads.xml")
    sMetricThreads = New MetricThreads
    sMetricThreads.ReadXml(xmlStream)
    xmlStream.Close()

    IsInitalizedMetricThreads = True
  End Sub

  Private Shared Sub InitalizeCenterHoles()
    Dim xmlStream As IO.Stream
    xmlStream = System.Reflection.Assembly.GetExecutingAssembly _
                                          .GetManifestResourceStream("Talratra.Standards.CenterHoles.xml")
    sCenterHoles = New CenterHoles
    sCenterHoles.ReadXml(xmlStream)
    xmlStream.Close()

    IsInitalizedCenterHoles = True
  End Sub


  ''' <summary>
  ''' Returns an ISOFitTolerance, or Nothing when the designation has no digits or no letters, or
  ''' when no base tolerance or range row fits the nominal value.
  ''' </summary>
  Public Shared Function GetTolerance(ByVal NominalValue As Double, ByVal ISOTolerance As String) As Object
    If Not IsInitalizedTolerances Then
      InitalizeTolerances()
    End If

    Dim result As ISOFitTolerance = Nothing

    Dim IT As String = ""
    Dim Range As String = ""

    ' Splits the designation by character type. "H7" gives IT "7" and Range "H"; "js6" gives IT
    ' "6" and Range "js".
    For i As Integer = 0 To ISOTolerance.Length - 1
      Dim sign As String = ISOTolerance.Chars(i)
      If IsNumeric(sign) Then
        IT &= sign
      Else
        Range &= sign
      End If
    Next

    Dim rangeRow As ToleranceRanges.RangesRow = Nothing

    If (Not IT = "") And (Not Range = "") Then
      'Get base tolerance
      Dim sNominalValue As String
      ' en-US formatting keeps a '.' decimal separator, which the DataTable filter expressions
      ' below need.
      sNominalValue = NominalValue.ToString(System.Globalization.CultureInfo.GetCultureInfo("en-US"))
      Dim baseTolRows() As BaseTolerances.TolerancesRow
      ' The filter LowerBound < value AND UpperBound >= value makes each band exclude its lower
      ' bound and include its upper bound. A nominal of 10 matches a 6–10 row but not a 10–18 row.
      ' Only exactly one match is accepted; zero or several leave stolerance as Nothing.
      baseTolRows = CType(sBaseTolerances.Tolerances.Select("IT = " & IT & " AND LowerBound < " & sNominalValue & " AND UpperBound >= " & sNominalValue), BaseTolerances.TolerancesRow())
      Dim stolerance As BaseTolerances.TolerancesRow = Nothing
      If baseTolRows.GetLength(0) = 1 Then
        stolerance = baseTolRows(0)
      End If

      'Get lower bound
      Dim validRange As Boolean = False
      Dim rangerows() As ToleranceRanges.RangesRow
      ' Quotes are doubled to keep the name a valid filter literal. ValidIT must contain "IT" plus
      ' the grade, e.g. "IT7".
      rangerows = CType(sToleranceRanges.Ranges.Select("RangeName = '" & Range.Replace("'", "''") & "' AND LowerBound < " & sNominalValue & " AND UpperBound >= " & sNominalValue & " AND ValidIT LIKE '%IT" & IT & "%'"), ToleranceRanges.RangesRow())
      If rangerows.GetLength(0) > 0 Then
        For Each rangeRow In rangerows
          ' Filter comparisons follow the table's case setting, so the name is checked again
          ' case-sensitively to keep "h" and "H" apart.
          If rangeRow.RangeName.Equals(Range, StringComparison.CurrentCulture) Then
            validRange = True
            Exit For
          End If
        Next
      End If

      Dim delta As Double = 0

      If validRange Then
        ' Only ranges flagged with Delta add a grade- and size-dependent correction. Without
        ' exactly one delta row, delta stays 0.
        If rangeRow.Delta Then
          'Get delta value
          Dim deltaRows() As ToleranceRanges.DeltasRow
          deltaRows = CType(sToleranceRanges.Deltas.Select("IT = " & IT & " AND LowerBound < " & sNominalValue & " AND UpperBound >= " & sNominalValue), ToleranceRanges.DeltasRow())
          If deltaRows.GetLength(0) = 1 Then
            Dim deltaRow As ToleranceRanges.DeltasRow = deltaRows(0)
            delta = deltaRow.Value
          End If
        End If
      Else
        ' Cleared because after an unmatched loop rangeRow still points at the last row examined.
        rangeRow = Nothing
      End If

      'Special js handling
      If Range.ToUpper = "JS" And stolerance IsNot Nothing Then
        rangeRow = sToleranceRanges.Ranges.NewRangesRow
        ' Both branches give the same symmetric band. With BaseTolerance 20 and delta 0, "JS"
        ' yields min −10 and max 10, and so does "js".
        If Range = "JS" Then
          rangeRow.IsLowerValue = True
          rangeRow.Value = -(stolerance.BaseTolerance / 2)
        Else
          rangeRow.IsLowerValue = False
          rangeRow.Value = (stolerance.BaseTolerance / 2)
        End If
      End If

      If (Not stolerance Is Nothing) And (Not rangeRow Is Nothing) Then
        Dim min As Double
        Dim max As Double

        ' IsLowerValue marks the stored value as the lower deviation, with the band extending
        ' upward by the base tolerance; otherwise it is the upper deviation. With value 0, delta 0
        ' and BaseTolerance 21, a lower value gives min 0 and max 21.
        If rangeRow.IsLowerValue Then
          min = rangeRow.Value + delta
          max = rangeRow.Value + delta + stolerance.BaseTolerance
        Else
          min = rangeRow.Value + delta - stolerance.BaseTolerance
          max = rangeRow.Value + delta
        End If

        ' The table values are scaled down by 1000 before they are stored, so min 0 and max 21
        ' become 0 and 0.021.
        min /= 1000
        max /= 1000

        result = New ISOFitTolerance(NominalValue, ISOTolerance, min, max)
      End If
    End If

    Return result

  End Function

  ''' <summary>
  ''' Builds the dictionary on first call and returns the same instance afterwards. Dictionary.Add
  ''' throws if two rows share a Name.
  ''' </summary>
  Public Shared Function GetMetricThreads() As Dictionary(Of String, MetricThread)
    If Not IsInitalizedMetricThreads Then
      InitalizeMetricThreads()
    End If

    If sMetricThreadList Is Nothing Then
      sMetricThreadList = New Dictionary(Of String, MetricThread)

      For Each t As MetricThreads.ThreadsRow In sMetricThreads.Threads
        Dim m As New MetricThread(t)
        sMetricThreadList.Add(m.Name, m)
      Next
    End If

    Return sMetricThreadList
  End Function

  ''' <summary>
  ''' Same lazy, name-keyed build as GetMetricThreads. Both center hole getters share one dataset
  ''' and its initialization flag.
  ''' </summary>
  Public Shared Function GetCenterHolesShapeB() As Dictionary(Of String, CenterHoleShapeB)
    If Not IsInitalizedCenterHoles Then
      InitalizeCenterHoles()
    End If

    If sCenterHolesShapeBList Is Nothing Then
      sCenterHolesShapeBList = New Dictionary(Of String, CenterHoleShapeB)

      For Each t As CenterHoles.CenterHoleShapeBRow In sCenterHoles.CenterHoleShapeB
        Dim m As New CenterHoleShapeB(t)
        sCenterHolesShapeBList.Add(m.Name, m)
      Next
    End If

    Return sCenterHolesShapeBList
  End Function

  Public Shared Function GetCenterHolesShapeD() As Dictionary(Of String, CenterHoleShapeD)
    If Not IsInitalizedCenterHoles Then
      InitalizeCenterHoles()
    End If

    If sCenterHolesShapeDList Is Nothing Then
      sCenterHolesShapeDList = New Dictionary(Of String, CenterHoleShapeD)

      For Each t As CenterHoles.CenterHoleShapeDRow In sCenterHoles.CenterHoleShapeD
        Dim m As New CenterHoleShapeD(t)
        sCenterHolesShapeDList.Add(m.Name, m)
      Next
    End If

    Return sCenterHolesShapeDList
  End Function

  Private Shared Function GetLocalizationEntry(ByVal Id As String) As LocalizationEntry
    If Not IsInitalizedLocalization Then
      InitalizeLocalization()
    End If

    ' The requested id is trimmed and matched ignoring case, so " abc " finds an entry stored as
    ' "ABC".
    Dim result As LocalizationEntry = sLocalizationList.FirstOrDefault(Function(x) String.Equals(x.Id, Trim(Id), StringComparison.OrdinalIgnoreCase))

    If result Is Nothing Then
      ' Unknown ids get a placeholder entry that keeps the untrimmed id, so this function never
      ' returns Nothing.
      result = New LocalizationEntry(Id, "#Unbekannt#", "#Unknown#")
    End If

    Return result
  End Function

  Public Shared Function GetFasteners() As List(Of Fastener)
    If Not IsInitalizedFasteners Then
      InitalizeFasteners()
    End If

    ' Returns the shared list itself, so changes made by a caller are seen by every later caller.
    Return sFastenerList

  End Function

  ''' <summary>
  ''' Returns sThreadList after running the loader when the flag is not set.
  ''' </summary>
  Public Shared Function GetThreads() As List(Of Thread)
    If Not IsInitalizedThreads Then
      InitalizeThreads()
    End If

    Return sThreadList

  End Function

  End Class
