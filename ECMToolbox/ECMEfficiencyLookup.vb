' Loads motor efficiency tables from an XML file and interpolates efficiency or ounce-foot torque
' for a motor operating point. Setting ControlRev resolves a product version and voltage from
' PVTbl, and setting ControlType resolves a horsepower rating from HPTbl. These can be set in
' either order. Whichever setter succeeds second builds the sorted list of distinct torque
' percentages that EffTbl defines for that motor. A lookup brackets the requested torque between
' two of those torques, reads each at the row nearest the requested RPM, and interpolates linearly
' between them.
Imports System.Xml
Partial Public Class ECMEfficiencyLookup

    ''' <summary>
    ''' Holds every table read from the data file; dtHP, dtPV and dtEff are references to tables
    ''' inside it, looked up by name once the load finishes.
    ''' </summary>
    Private ds As DataSet

    Private dtHP As DataTable
    Private dtPV As DataTable
    Private dtEff As DataTable

    Private dsInitialized As Boolean = False
    ''' <summary>
    ''' These two flags gate both PopulateDefinedTorques and the public lookups, so no lookup runs
    ''' until both setters have resolved known enum values.
    ''' </summary>
    Private controlRevInitialized As Boolean = False
    Private controlTypeInitialized As Boolean = False


    Private l_ControlRev As Byte
    Private l_ControlType As Byte

    Private l_MotorProductVersion As MotorProductVersionOptions
    Private l_MotorVoltageRating As MotorVoltageRatingOptions
    Private l_MotorHPRating As MotorHPRatingOptions

    Private Const efficiencyDataFilename As String = "ECMEfficiencyData.xml"

    Public Property ControlRev() As Byte
        Get
            Return l_ControlRev
        End Get
        Set(ByVal value As Byte)
            Try
                ' The flag is cleared before the lookup, so a missing row, an unrecognised value
                ' or an exception all leave the revision unresolved.
                controlRevInitialized = False
                l_ControlRev = value
                Dim dv As New DataView(dtPV)
                ' The byte is concatenated as a number, giving a filter such as "CtlRev = 12".
                ' Only the first matching row is used.
                dv.RowFilter = "CtlRev = " & l_ControlRev
                If dv.Count > 0 Then
                    ' The cell text is lowercased before matching, so "ECM25" and "ecm25" in the
                    ' file both resolve to ECM25.
                    Select Case CStr(dv.Item(0).Item("PVer")).ToLower
                        Case "ecm23"
                            l_MotorProductVersion = MotorProductVersionOptions.ECM23
                        Case "ecm25"
                            l_MotorProductVersion = MotorProductVersionOptions.ECM25
                        Case "ecm30"
                            l_MotorProductVersion = MotorProductVersionOptions.ECM30
                        Case Else
                            l_MotorProductVersion = MotorProductVersionOptions.unknown
                    End Select
                    Select Case CStr(dv.Item(0).Item("Volts")).ToLower
                        Case "v277"
                            l_MotorVoltageRating = MotorVoltageRatingOptions.v277
                        Case "v240"
                            l_MotorVoltageRating = MotorVoltageRatingOptions.v240
                        Case "v115"
                            l_MotorVoltageRating = MotorVoltageRatingOptions.v115
                        Case Else
                            l_MotorVoltageRating = MotorVoltageRatingOptions.unknown
                    End Select
                    If l_MotorVoltageRating <> MotorVoltageRatingOptions.unknown And l_MotorProductVersion <> MotorProductVersionOptions.unknown Then
                        controlRevInitialized = True
                    End If
                Else
                    l_MotorProductVersion = MotorProductVersionOptions.unknown
                    l_MotorVoltageRating = MotorVoltageRatingOptions.unknown
                End If
                dv.Dispose()
                dv = Nothing
                ' Torques are rebuilt only when the control type is also resolved. Otherwise the
                ' lookups stay gated off by the flags.
                If controlRevInitialized And controlTypeInitialized Then
                    PopulateDefinedTorques()
                End If
            Catch ex As Exception
                l_MotorProductVersion = MotorProductVersionOptions.unknown
                l_MotorVoltageRating = MotorVoltageRatingOptions.unknown
                controlRevInitialized = False
            End Try
        End Set
    End Property

    Public Property ControlType() As Byte
        Get
            Return l_ControlType
        End Get
        Set(ByVal value As Byte)
            Try
                controlTypeInitialized = False
                l_ControlType = value
                Dim dv As New DataView(dtHP)
                ' Matching works as in ControlRev: the first row whose CtlType equals the byte
                ' supplies the horsepower word, which is compared in lowercase.
                dv.RowFilter = "CtlType = " & l_ControlType
                If dv.Count > 0 Then
                    Select Case CStr(dv.Item(0).Item("HP")).ToLower
                        Case "one"
                            l_MotorHPRating = MotorHPRatingOptions.One
                        Case "threequarters"
                            l_MotorHPRating = MotorHPRatingOptions.ThreeQuarters
                        Case "onehalf"
                            l_MotorHPRating = MotorHPRatingOptions.OneHalf
                        Case "onethird"
                            l_MotorHPRating = MotorHPRatingOptions.OneThird
                        Case "threequartersspecial"
                            l_MotorHPRating = MotorHPRatingOptions.ThreeQuartersSpecial
                        Case Else
                            l_MotorHPRating = MotorHPRatingOptions.unknown
                    End Select
                    If l_MotorHPRating <> MotorHPRatingOptions.unknown Then
                        controlTypeInitialized = True
                    End If
                Else
                    l_MotorHPRating = MotorHPRatingOptions.unknown
                End If
                dv.Dispose()
                dv = Nothing
                If controlTypeInitialized And controlRevInitialized Then
                    PopulateDefinedTorques()
                End If
            Catch ex As Exception
                l_MotorHPRating = MotorHPRatingOptions.unknown
                controlTypeInitialized = False
            End Try
        End Set
    End Property

    ''' <summary>
    ''' PopulateDefinedTorques writes these member names into the EffTbl filter through
    ''' Enum.GetName, so renaming a member changes which rows match.
    ''' </summary>
    Private Enum MotorProductVersionOptions
        ECM23
        ECM25
        ECM30
        unknown
    End Enum

    Private Enum MotorVoltageRatingOptions
        v115
        v240
        v277
        unknown
    End Enum

    Private Enum MotorHPRatingOptions
        OneThird
        OneHalf
        ThreeQuarters
        ThreeQuartersSpecial
        One
        unknown
    End Enum

    ''' <summary>
    ''' Reads the efficiency data file into the lookup tables.
    ''' </summary>
    Private Sub Initialize(ByVal ReadFromFile As Boolean)

        Dim xmlfile As String

        ' When ReadFromFile is False nothing is loaded, and the table fields stay Nothing.
        If ReadFromFile Then
            Try
                ' The data file is expected in the application's startup folder.
                xmlfile = IO.Path.Combine(System.Windows.Forms.Application.StartupPath, efficiencyDataFilename)

                ds = New DataSet("ECMEffData")
                Using xmlFil As New System.Xml.XmlTextReader(xmlfile)
                    ' The schema is read first so the tables and typed columns exist before
                    ' ReadXml reads the same file again for its rows.
                    ds.ReadXmlSchema(xmlFil)
                End Using

                For Each dt As DataTable In ds.Tables
                    ' BeginLoadData suspends notifications, index maintenance and constraints
                    ' while rows load, and EndLoadData below restores them.
                    dt.BeginLoadData()
                Next
                ds.ReadXml(xmlfile)

                For Each dt As DataTable In ds.Tables
                    dt.EndLoadData()
                Next

                dtHP = ds.Tables("HPTbl")
                dtPV = ds.Tables("PVTbl")
                dtEff = ds.Tables("EffTbl")
                dsInitialized = True
            Catch ex As Exception
                dsInitialized = False
            End Try
        End If
    End Sub

    Public Sub New()
        Initialize(True)
    End Sub

    Public Sub Dispose()
        Finalize()
    End Sub

    ''' <summary>
    ''' These are the distinct TqPct values for the resolved motor, in ascending order. The field is
    ''' Nothing when no EffTbl row matches.
    ''' </summary>
    Private definedtorques() As Double
    ''' <summary>
    ''' The filter is kept so ReadReferencePoint can narrow the same motor rows down to a single
    ''' torque.
    ''' </summary>
    Private definedTorquesFilter As String

    Private Sub PopulateDefinedTorques()
        Dim dv As New DataView(dtEff)
        Dim sfilter As String = ""
        Dim l_search As String = ""
        definedtorques = Nothing
        sfilter = ""
        ' PVer is matched with LIKE and wildcards, while HP and Volts must be equal. An example
        ' filter is "PVer like '%ECM25%' And HP = 'OneHalf' And Volts = 'v240'".
        l_search = "PVer like '%" & [Enum].GetName(GetType(MotorProductVersionOptions), l_MotorProductVersion) & "%' And "
        sfilter = sfilter + l_search

        l_search = "HP = '" & [Enum].GetName(GetType(MotorHPRatingOptions), l_MotorHPRating) & "' And "
        sfilter = sfilter + l_search

        l_search = "Volts = '" & [Enum].GetName(GetType(MotorVoltageRatingOptions), l_MotorVoltageRating) & "'"
        sfilter = sfilter + l_search

        definedTorquesFilter = sfilter
        dv.RowFilter = sfilter
        dv.Sort = "TqPct ASC"
        If dv.Count > 0 Then
            Dim tq As Double
            Dim foundone As Boolean
            ' Each torque is added only if it is not already in the array, which grows by one
            ' element per new value.
            For i As Integer = 0 To dv.Count - 1
                tq = CType(dv.Item(i).Item("TqPct"), Double)
                foundone = False
                If definedtorques IsNot Nothing Then
                    For j As Integer = 0 To definedtorques.GetUpperBound(0)
                        If definedtorques(j) = tq Then
                            foundone = True
                            Exit For
                        End If
                    Next
                End If
                If Not foundone Then
                    If definedtorques Is Nothing Then
                        ReDim definedtorques(0)
                    Else
                        ReDim Preserve definedtorques(definedtorques.GetUpperBound(0) + 1)
                    End If
                    definedtorques(definedtorques.GetUpperBound(0)) = tq
                End If
            Next
            ' PrepReferencePoints depends on this ascending order when it walks the torques to
            ' find a bracket.
            Array.Sort(definedtorques)
        End If
        dv.Dispose()
        dv = Nothing
    End Sub

    ''' <summary>
    ''' Both values start at zero. They are returned again whenever a lookup is gated off or yields
    ''' zero.
    ''' </summary>
    Private l_LastReportedEfficiency As Double = 0
    Private l_LastReportedTqOzFt As Double = 0

    Private Structure MotorOperatingPointStruc
        Dim TorquePct As Double
        Dim TorqueOzFt As Double
        Dim RPM As Double
        Dim Efficiency As Double
    End Structure

    ''' <summary>
    ''' MtrPt holds the requested point, and RefPt1 and RefPt2 hold the bracketing points from the
    ''' table. All three are overwritten on every lookup.
    ''' </summary>
    Private MtrPt As New MotorOperatingPointStruc
    Private RefPt1 As New MotorOperatingPointStruc
    Private RefPt2 As New MotorOperatingPointStruc

    Private Enum InterpolationTypeOptions
        Efficiency
        TorqueOzFt
    End Enum

    ''' <summary>
    ''' Until the control rev and type have resolved, or when no reference points are found, the
    ''' last value found is reported again.
    ''' </summary>
    Public Function LookupEfficiency(ByVal MotorTorquePct As Double, ByVal MotorRPM As Double) As Double
        If controlRevInitialized And controlTypeInitialized Then
            Dim eff As Double = QueryAndInterpolateEfficiency(MotorTorquePct, MotorRPM)
            ' Zero is the failure result of QueryAndInterpolateEfficiency, so a computed zero
            ' never replaces the last value.
            If eff <> 0 Then l_LastReportedEfficiency = eff
        End If
        Return l_LastReportedEfficiency
    End Function

    Public Function LookupTqOzFt(ByVal MotorTorquePct As Double, ByVal MotorRPM As Double) As Double
        If controlRevInitialized And controlTypeInitialized Then
            Dim tq As Double = QueryAndInterpolateTqOzFt(MotorTorquePct, MotorRPM)
            If tq <> 0 Then l_LastReportedTqOzFt = tq
        End If
        Return l_LastReportedTqOzFt
    End Function

    ''' <summary>
    ''' Sets MtrPt and, as RefPt1 and RefPt2, the two defined torques next to it (the lowest or
    ''' highest pair when it lies outside them), each read at the defined speed nearest the motor's.
    ''' </summary>
    Private Function PrepReferencePoints(ByVal MotorTorquePct As Double, ByVal MotorRPM As Double) As Boolean
        ' Interpolation needs at least two distinct torques, so with fewer the lookup reports
        ' failure.
        If definedtorques Is Nothing OrElse definedtorques.Length < 2 Then Return False
        MtrPt.TorquePct = MotorTorquePct
        MtrPt.RPM = MotorRPM
        ' For example, with torques {25, 50, 75, 100}, a request of 60 stops at i=2 and pairs 50
        ' with 75. A request of 10 pairs 25 with 50, and 120 stops at the upper bound and pairs 75
        ' with 100, so Interpolate extrapolates.
        Dim i As Integer = 1
        Do While i < definedtorques.GetUpperBound(0) AndAlso definedtorques(i) < MotorTorquePct
            i += 1
        Loop
        Return ReadReferencePoint(definedtorques(i - 1), MotorRPM, RefPt1) AndAlso ReadReferencePoint(definedtorques(i), MotorRPM, RefPt2)
    End Function

    Private Function ReadReferencePoint(ByVal TorquePct As Double, ByVal MotorRPM As Double, ByRef RefPt As MotorOperatingPointStruc) As Boolean
        Dim dv As New DataView(dtEff)
        ' InvariantCulture keeps the decimal point a dot, as DataView expressions require. The
        ' TqPct value must match exactly.
        dv.RowFilter = definedTorquesFilter & " And TqPct = " & TorquePct.ToString(Globalization.CultureInfo.InvariantCulture)
        Dim nearest As DataRowView = Nothing
        For Each row As DataRowView In dv
            ' The strict comparison keeps the earlier row on an RPM tie. Each torque picks its own
            ' nearest row, so the two reference RPMs can differ, and Interpolate does not use
            ' them.
            If nearest Is Nothing OrElse Math.Abs(CDbl(row("RPM")) - MotorRPM) < Math.Abs(CDbl(nearest("RPM")) - MotorRPM) Then nearest = row
        Next
        dv.Dispose()
        If nearest Is Nothing Then Return False
        RefPt.TorquePct = TorquePct
        RefPt.RPM = CDbl(nearest("RPM"))
        RefPt.Efficiency = CDbl(nearest("Eff"))
        RefPt.TorqueOzFt = CDbl(nearest("TqOzFt"))
        Return True
    End Function

    ''' <summary>
    ''' A failed bracket returns 0, which LookupEfficiency treats as no result.
    ''' </summary>
    Private Function QueryAndInterpolateEfficiency(ByVal MotorTorquePct As Double, ByVal MotorRPM As Double) As Double
        If PrepReferencePoints(MotorTorquePct, MotorRPM) Then
            Return Interpolate(InterpolationTypeOptions.Efficiency)
        End If
        Return 0
    End Function

    Private Function QueryAndInterpolateTqOzFt(ByVal MotorTorquePct As Double, ByVal MotorRPM As Double) As Double
        If PrepReferencePoints(MotorTorquePct, MotorRPM) Then
            Return Interpolate(InterpolationTypeOptions.TorqueOzFt)
        End If
        Return 0
    End Function

    Private Function Interpolate(ByVal InterpolationType As InterpolationTypeOptions) As Double
        Try
            Dim value1 As Double
            Dim value2 As Double
            If InterpolationType = InterpolationTypeOptions.Efficiency Then
                value1 = RefPt1.Efficiency
                value2 = RefPt2.Efficiency
            Else
                value1 = RefPt1.TorqueOzFt
                value2 = RefPt2.TorqueOzFt
            End If
            ' Equal values are returned directly, since interpolating between them would give the
            ' same number.
            If value1 = value2 Then
                Return value1
            End If

            ' The two reference torques are distinct entries of definedtorques, so this delta is
            ' never zero. For example, with 50% at 0.70 and 75% at 0.80, a 60% request gives
            ' fraction (60-50)/25 = 0.4, so the result is 0.70 + 0.10 × 0.4 = 0.74.
            Dim deltaTorque As Double = RefPt2.TorquePct - RefPt1.TorquePct
            Dim TorquePct As Double = (MtrPt.TorquePct - RefPt1.TorquePct) / deltaTorque
            Dim value As Double
            ' Both branches compute value1 + (value2 - value1) × fraction. A fraction below 0 or
            ' above 1 extrapolates past the bracket.
            If value1 < value2 Then
                value = (value2 - value1) * TorquePct + value1
            Else
                value = value1 - (value1 - value2) * TorquePct
            End If
            Return value
        Catch ex As Exception
            ' Nothing converts to 0 for a Double, which the lookups treat as no result.
            Return Nothing
        End Try
    End Function

End Class
