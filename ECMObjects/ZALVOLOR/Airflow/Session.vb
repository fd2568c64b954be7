Imports System.Xml.Serialization

Namespace ZALVOLOR.Airflow

    ''' <summary>Blower constants of the airflow model: airflow = A2*speed + A3*speed^A4*torque^A1 (A0, A5, A6 for the CCFM2 model).</summary>
    <Serializable()>
    Public Class AirflowConstants
        Public Property A0 As Double
        Public Property A1 As Double
        Public Property A2 As Double
        Public Property A3 As Double
        Public Property A4 As Double
        Public Property A5 As Double
        Public Property A6 As Double

        Public Sub New()
        End Sub

        Public Sub New(a0 As Double, a1 As Double, a2 As Double, a3 As Double, a4 As Double, a5 As Double, a6 As Double)
            Me.A0 = a0 : Me.A1 = a1 : Me.A2 = a2 : Me.A3 = a3 : Me.A4 = a4 : Me.A5 = a5 : Me.A6 = a6
        End Sub

        Public Function Clone() As AirflowConstants
            ' A memberwise copy is fully independent here, because every field is a Double.
            Return CType(MemberwiseClone(), AirflowConstants)
        End Function
    End Class

    <Serializable()>
    Public Class PointRegressionError
        Public Property AbsoluteError As Double
        Public Property PercentError As Double
        ''' <summary>
        ''' Holds the percent or the absolute error, depending on the best-fit method of the run
        ''' that produced it.
        ''' </summary>
        Public Property DisplayError As Double

        Public Sub New()
        End Sub

        Public Sub New(absoluteError As Double, percentError As Double, displayError As Double)
            Me.AbsoluteError = absoluteError
            Me.PercentError = percentError
            Me.DisplayError = displayError
        End Sub
    End Class

    <Serializable()>
    Public Class Point
        Implements ICloneable

        Public Property RowNum As Integer
        ''' <summary>
        ''' New points take part in fitting unless disabled.
        ''' </summary>
        Public Property Enabled As Boolean = True
        Public Property Speed As Double
        Public Property TorquePercent As Double
        Public Property ActualAirflow As Double
        Public Property ObjectiveAirflow As Double
        Public Property StaticPressure As Double
        Public Property InputWatts As Double
        Public Property Weight As WeightOptions = WeightOptions.Normal
        Public Property MotorCommand As String = ""
        Public Property Notes1 As String = ""
        Public Property Notes2 As String = ""
        Public Property Notes3 As String = ""
        Public Property RegressionError As PointRegressionError
        ''' <summary>
        ''' Not written to XML. The session loader relinks it to the step's calculated points by
        ''' position.
        ''' </summary>
        <XmlIgnore()> Public Property CalculatedPoint As Point

        ''' <summary>Torque as a fraction of the maximum, which the graph scales by its maximum torque.</summary>
        Public ReadOnly Property Torque As Double
            Get
                ' For example, a TorquePercent of 50 gives 0.5.
                Return TorquePercent / 100
            End Get
        End Property

        <XmlIgnore()>
        Public Property Color As Color
            Get
                ' Color is excluded from XML, so it is rebuilt from the stored ARGB integer each
                ' time it is read.
                Return Color.FromArgb(Color_ARGB)
            End Get
            Set(value As Color)
                Color_ARGB = value.ToArgb()
            End Set
        End Property

        ''' <summary>
        ''' The serialized form of Color. It defaults to lime green.
        ''' </summary>
        Public Property Color_ARGB As Integer = Drawing.Color.LimeGreen.ToArgb()

        Public Function Clone() As Object Implements ICloneable.Clone
            ' A shallow copy: RegressionError and CalculatedPoint still refer to the same objects
            ' as the source point.
            Return MemberwiseClone()
        End Function
    End Class

    <Serializable()>
    Public Class PointCollection
        Inherits List(Of Point)
        Implements ICloneable

        Public ReadOnly Property Values As List(Of Point)
            Get
                ' Returns the collection itself, not a copy.
                Return Me
            End Get
        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            ' Clones every point, so edits to the copy's points leave the source untouched.
            Dim c As New PointCollection
            For Each p As Point In Me
                c.Add(CType(p.Clone(), Point))
            Next
            Return c
        End Function
    End Class

    <Serializable()>
    Public Class SessionInfo
        Public Property Name As String = ""
        Public Property SerialNumber As String = ""
        Public Property SystemID As String = ""
        Public Property BlowerID As String = ""
        Public Property OutletDuctDims As String = ""
        Public Property BlowerScrollDesc As String = ""
        Public Property WheelSize As String = ""
        Public Property BlowerCharData As String = ""
        Public Property GeneralDescription As String = ""
        Public Property MotorModelNumber As String = ""
        Public Property Voltage As String = ""
        Public Property CutbackSpeed As String = ""
        Public Property LastEdited As String = ""
        Public Property EditedBy As String = ""
        Public Property Workstation As String = ""
        Public Property AlgorithmVersion As Integer = 1
        ' Kept in the file as its number: the airflow form stores a motor HP rating here as well as these options.
        <XmlIgnore()> Public Property Horsepower As HorsepowerOptions
        ''' <summary>
        ''' Serialized under the element name "Horsepower" as a plain integer. Any stored number is
        ''' cast back to the enum, even one without a named member.
        ''' </summary>
        <XmlElement("Horsepower")> Public Property HorsepowerValue As Integer
            Get
                Return CInt(Horsepower)
            End Get
            Set(value As Integer)
                Horsepower = CType(value, HorsepowerOptions)
            End Set
        End Property
        Public Property NameplateVoltage As VoltageOptions
        Public Property DirectionOfRotation As DirectionOfRotationOptions
        Public Property CutbackSlope As CutbackSlopeOptions
        Public Property MotorProductType As UserMemory.ProductTypes
        ''' <summary>True for a session created in this run, False for one loaded from its file.</summary>
        <XmlIgnore()> Public Property NewAirflowCalcflg As Boolean = True

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    <Serializable()>
    Public Class SessionStep
        Implements ICloneable

        Public Property Name As String = ""
        Public Property CopyFrom As String = ""
        Public Property OperatingMode As OperatingModeOptions
        Public Property MaxAirFlow As Double
        Public Property StatErrorAmount As Double
        Public Property OriginalConstants As New AirflowConstants
        Public Property CalculatedConstants As New AirflowConstants
        Public Property OriginalPoints As New PointCollection
        Public Property CalculatedPoints As New PointCollection

        Public Function Clone() As Object Implements ICloneable.Clone
            ' The memberwise copy shares the constants and point lists, so each of them is
            ' replaced by its own clone.
            Dim s As SessionStep = CType(MemberwiseClone(), SessionStep)
            s.OriginalConstants = OriginalConstants.Clone()
            s.CalculatedConstants = CalculatedConstants.Clone()
            s.OriginalPoints = CType(OriginalPoints.Clone(), PointCollection)
            s.CalculatedPoints = CType(CalculatedPoints.Clone(), PointCollection)
            Return s
        End Function
    End Class

    <Serializable()>
    Public Class Session
        Public Property Info As New SessionInfo
        Public Property SessionSteps As New List(Of SessionStep)
        Public Property CurrentSessionStepIndex As Integer

        <XmlIgnore()>
        Public ReadOnly Property CurrentSessionStep As SessionStep
            Get
                ' CurrentSessionStepIndex must be within SessionSteps. Otherwise the list indexer
                ' throws ArgumentOutOfRangeException.
                Return SessionSteps(CurrentSessionStepIndex)
            End Get
        End Property
    End Class

    ''' <summary>Reads and writes session files (XML, one file a session, named after the session) and imports K-fix files.</summary>
    Public Class SessionFileManager
        Public Const SessionFileType As String = ".ECM_AFSession"

        Public Sub Save(session As Session, path As String)
            ' The file name is the session name plus the extension, so a later Load must use the
            ' same name and folder.
            Dim fileName As String = IO.Path.Combine(path, session.Info.Name & SessionFileType)
            ' FileMode.Create overwrites an existing file of the same name.
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create)
                Dim xs As New XmlSerializer(GetType(Session))
                xs.Serialize(fs, session)
            End Using
        End Sub

        Public Function Load(info As SessionInfo, path As String) As Session
            ' Builds the same path that Save uses, from the info's Name.
            Return LoadFile(IO.Path.Combine(path, info.Name & SessionFileType))
        End Function

        Private Function LoadFile(fileName As String) As Session
            Using fs As New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
                Dim s As Session = CType(New XmlSerializer(GetType(Session)).Deserialize(fs), Session)
                ' The flag is not serialized, so it comes back as True and must be cleared after
                ' deserializing.
                s.Info.NewAirflowCalcflg = False
                For Each st As SessionStep In s.SessionSteps
                    ' Original and calculated points are paired by position. Points beyond the
                    ' shorter list stay unlinked.
                    For i As Integer = 0 To Math.Min(st.OriginalPoints.Count, st.CalculatedPoints.Count) - 1
                        st.OriginalPoints(i).CalculatedPoint = st.CalculatedPoints(i)
                    Next
                Next
                Return s
            End Using
        End Function

        ''' <summary>Returns an ArrayList of the SessionInfo of every session file in the folder.</summary>
        Public Function GetSessionInfos(path As String) As ArrayList
            Dim list As New ArrayList
            ' A missing folder gives an empty list rather than an exception.
            If Not IO.Directory.Exists(path) Then Return list
            For Each f As String In IO.Directory.GetFiles(path, "*" & SessionFileType)
                Try
                    ' Each file is fully deserialized just to read its Info.
                    list.Add(LoadFile(f).Info)
                Catch ex As InvalidOperationException
                End Try
            Next
            Return list
        End Function

        ''' <summary>
        ''' Imports a K-fix data file: lines "Speed,TorquePercent,Airflow[,StaticPressure[,InputWatts]]";
        ''' a line "MaxAirflow=n" sets the step's maximum airflow, "Name=x" the session name; other lines are skipped.
        ''' </summary>
        Public Function Import_KFixFile(fileName As String) As Session
            Dim s As New Session
            Dim st As New SessionStep With {.Name = "Step 1"}
            ' The file name without its extension is the default session name. A later "Name="
            ' line replaces it.
            s.Info.Name = IO.Path.GetFileNameWithoutExtension(fileName)
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            For Each line As String In IO.File.ReadAllLines(fileName)
                Dim t As String = line.Trim()
                If t.StartsWith("MaxAirflow=", StringComparison.OrdinalIgnoreCase) Then
                    ' The text after the 11-character prefix must be a number in the invariant
                    ' culture. Otherwise Double.Parse throws and the import stops.
                    st.MaxAirFlow = Double.Parse(t.Substring(11), inv)
                ElseIf t.StartsWith("Name=", StringComparison.OrdinalIgnoreCase) Then
                    s.Info.Name = t.Substring(5)
                Else
                    ' Commas, tabs and semicolons all separate fields.
                    Dim f() As String = t.Split(","c, ControlChars.Tab, ";"c)
                    Dim v(4) As Double
                    ' Lines with fewer than three fields, blank lines among them, are skipped.
                    If f.Length < 3 Then Continue For
                    Dim ok As Boolean = True
                    For i As Integer = 0 To Math.Min(f.Length, 5) - 1
                        ' Only the first five fields are parsed, and any unparsable one drops the
                        ' whole line. Missing pressure and watts stay 0.
                        ok = ok AndAlso Double.TryParse(f(i).Trim(), Globalization.NumberStyles.Float, inv, v(i))
                    Next
                    If Not ok Then Continue For
                    ' For example, "1000,50,800" adds a point with speed 1000, torque 50%, airflow
                    ' 800, pressure 0 and watts 0. The objective airflow starts equal to the
                    ' measured airflow, and row numbers start at 1.
                    st.OriginalPoints.Add(New Point With {.RowNum = st.OriginalPoints.Count + 1, .Speed = v(0), .TorquePercent = v(1),
                                          .ActualAirflow = v(2), .ObjectiveAirflow = v(2), .StaticPressure = v(3), .InputWatts = v(4)})
                End If
            Next
            s.SessionSteps.Add(st)
            Return s
        End Function
    End Class

End Namespace
