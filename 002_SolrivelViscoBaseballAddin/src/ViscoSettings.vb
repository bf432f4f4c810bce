' Holds the add-in's user settings as read/write properties backed by private fields with default
' values, and stores them as XML in a file under the local application data folder.
' SaveAppSettings serializes the whole instance with XmlSerializer. LoadAppSettings deserializes a
' second instance from the same file and copies its values into this one, so code already holding
' this object sees the loaded values. Only public read/write properties take part in the XML round
' trip, so a new setting needs both a getter and a setter to be saved. Both methods report
' exceptions in a message box instead of throwing.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Public Class ViscoSettings
    Private MyPlayerFilePath As String = Nothing
    Private MyNotSelectDropPoint As Boolean = True
    Private MyAutoAdvance As Boolean = True
    Private MyShowChangeForm As Boolean = False
    Private MyTouchOut As Boolean = False
    Private MyForceOut As Boolean = False
    Private MyTouchOutMark As String = "T.O"
    Private MyForceOutMark As String = "F.O"
    Private MyRealTimeTotalize As Boolean = True
    Private MyAddSavePoint As Boolean = False
    Private MyYobiConnector As Boolean = False
    ''' <summary>
    ''' Default of 9 applies until a saved file supplies another value.
    ''' </summary>
    Private MyInningNum As Integer = 9
    Private MyStrikeOutMark As Integer = 0
    Private MyDHSelectableSelect As Boolean = False
    Private MyTieBreakOutCount As Integer = 1

    ''' <summary>
    ''' The three tie-break base flags all default to True.
    ''' </summary>
    Private MyTieBreakBase1 As Boolean = True
    Private MyTieBreakBase2 As Boolean = True
    Private MyTieBreakBase3 As Boolean = True

    Private MyTieBreakMark As String = "TR"


    Public Property PlayerFilePath As String
        Get
            Return MyPlayerFilePath
        End Get
        Set(value As String)
            MyPlayerFilePath = value
        End Set
    End Property

    Public Property NotSelectDropPoint As Boolean
        Get
            Return MyNotSelectDropPoint
        End Get
        Set(value As Boolean)
            MyNotSelectDropPoint = value
        End Set
    End Property

    Public Property AutoAdvance As Boolean
        Get
            Return MyAutoAdvance
        End Get
        Set(value As Boolean)
            MyAutoAdvance = value
        End Set
    End Property

    Public Property ShowChangeForm As Boolean
        Get
            Return MyShowChangeForm
        End Get
        Set(value As Boolean)
            MyShowChangeForm = value
        End Set
    End Property

    Public Property TouchOut As Boolean
        Get
            Return MyTouchOut
        End Get
        Set(value As Boolean)
            MyTouchOut = value
        End Set
    End Property

    Public Property ForceOut As Boolean
        Get
            Return MyForceOut
        End Get
        Set(value As Boolean)
            MyForceOut = value
        End Set
    End Property

    Public Property TouchOutMark As String
        Get
            Return MyTouchOutMark
        End Get
        Set(value As String)
            MyTouchOutMark = value
        End Set
    End Property

    Public Property ForceOutMark As String
        Get
            Return MyForceOutMark
        End Get
        Set(value As String)
            MyForceOutMark = value
        End Set
    End Property

    Public Property RealTimeTotalize As Boolean
        Get
            Return MyRealTimeTotalize
        End Get
        Set(value As Boolean)
            MyRealTimeTotalize = value
        End Set
    End Property

    Public Property AddSavePoint As Boolean
        Get
            Return MyAddSavePoint
        End Get
        Set(value As Boolean)
            MyAddSavePoint = value
        End Set
    End Property

    Public Property YobiConnector As Boolean
        Get
            Return MyYobiConnector
        End Get
        Set(value As Boolean)
            MyYobiConnector = value
        End Set
    End Property

    Public Property InningNum As Integer
        Get
            Return MyInningNum
        End Get
        Set(value As Integer)
            MyInningNum = value
        End Set
    End Property

    Public Property StrikeOutMark As Integer
        Get
            Return MyStrikeOutMark
        End Get
        Set(value As Integer)
            MyStrikeOutMark = value
        End Set
    End Property

    Public Property DHSelectableSelect As Boolean
        Get
            Return MyDHSelectableSelect
        End Get
        Set(value As Boolean)
            MyDHSelectableSelect = value
        End Set
    End Property


    Public Property TieBreakOutCount As Integer
        Get
            Return MyTieBreakOutCount
        End Get
        Set(value As Integer)
            MyTieBreakOutCount = value
        End Set
    End Property

    Public Property TieBreakBase1 As Boolean
        Get
            Return MyTieBreakBase1
        End Get
        Set(value As Boolean)
            MyTieBreakBase1 = value
        End Set
    End Property

    Public Property TieBreakBase2 As Boolean
        Get
            Return MyTieBreakBase2
        End Get
        Set(value As Boolean)
            MyTieBreakBase2 = value
        End Set
    End Property

    Public Property TieBreakBase3 As Boolean
        Get
            Return MyTieBreakBase3
        End Get
        Set(value As Boolean)
            MyTieBreakBase3 = value
        End Set
    End Property


    Public Property TieBreakMark As String
        Get
            Return MyTieBreakMark
        End Get
        Set(value As String)
            MyTieBreakMark = value
        End Set
    End Property


    ''' <summary>
    ''' Returns True once the XML is written. When an exception is shown, no Return runs, so the
    ''' function yields the Boolean default, False.
    ''' </summary>
    Public Function SaveAppSettings() As Boolean

        Dim xmlsso As XmlSerializer = Nothing
        Dim sw As System.IO.StreamWriter = Nothing

        Try
            ' The file name must match the one in LoadAppSettings.
            Dim settingsFilePath As String = Path.Combine(AppTools.GetLocalAppDataFolder(), _
                                                 "visco_setting.config")
            ' The folder is created first because StreamWriter cannot open a file in a folder that
            ' does not exist.
            If Not Directory.Exists(Path.GetDirectoryName(settingsFilePath)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(settingsFilePath))
            End If
            ' The serializer is built for this class, so the written root element and content must
            ' match what LoadAppSettings deserializes with the same type.
            xmlsso = New System.Xml.Serialization.XmlSerializer(GetType(ViscoSettings))

            ' False means overwrite, not append. Appending would put a second XML document after
            ' the first, and the later load would fail.
            sw = New System.IO.StreamWriter(settingsFilePath, False)

            xmlsso.Serialize(sw, Me)
            ' Flush is called before the Return. The Finally block still runs after the Return and
            ' closes the writer, so the file handle is released on both success and failure.
            sw.Flush()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not sw Is Nothing Then
                sw.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the file exists and deserializes. A missing file leaves every current
    ''' value unchanged and returns False, as does any exception.
    ''' </summary>
    Public Function LoadAppSettings() As Boolean

        Dim sr As System.IO.FileStream = Nothing

        Try
            ' シリアライズするオブジェクトの型を指定する
            Dim xmlsso As System.Xml.Serialization.XmlSerializer = _
              New System.Xml.Serialization.XmlSerializer(GetType(ViscoSettings))
            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(Path.Combine(AppTools.GetLocalAppDataFolder(), _
                                                 "visco_setting.config"))

            ' On first run there is no file, so the defaults set in the field initializers stay in
            ' effect.
            If fi.Exists Then
                ' ファイルを開く
                sr = fi.OpenRead()

                ' Deserialization creates a fresh instance through the implicit parameterless
                ' constructor, so its field initializers run first. A file without a TieBreakMark
                ' element therefore yields "TR" for that setting.
                Dim loaded As ViscoSettings = CType(xmlsso.Deserialize(sr), Global.Solrivel.Visco.BaseballAddin.ViscoSettings)

                ' Values are copied field by field into Me rather than replacing the object. Any
                ' setting left out of this list would keep its current value after a load.
                With loaded

                    MyPlayerFilePath = .PlayerFilePath
                    MyNotSelectDropPoint = .NotSelectDropPoint
                    MyAutoAdvance = .AutoAdvance
                    MyShowChangeForm = .ShowChangeForm
                    MyTouchOut = .TouchOut
                    MyForceOut = .ForceOut
                    MyTouchOutMark = .TouchOutMark
                    MyForceOutMark = .ForceOutMark
                    MyRealTimeTotalize = .RealTimeTotalize
                    MyAddSavePoint = .AddSavePoint
                    MyYobiConnector = .YobiConnector
                    MyInningNum = .InningNum
                    MyStrikeOutMark = .StrikeOutMark
                    MyDHSelectableSelect = .DHSelectableSelect
                    ' These lines read the loaded object's private fields directly, which is
                    ' allowed inside the same class. They hold the same values the properties
                    ' return.
                    MyTieBreakOutCount = .MyTieBreakOutCount

                    MyTieBreakBase1 = .MyTieBreakBase1
                    MyTieBreakBase2 = .MyTieBreakBase2
                    MyTieBreakBase3 = .MyTieBreakBase3
                    MyTieBreakMark = .MyTieBreakMark

                End With
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' sr stays Nothing when the file is absent or when opening it fails, so the check
            ' prevents closing a stream that was never opened.
            If Not sr Is Nothing Then
                sr.Close()
            End If
        End Try
    End Function

End Class
