''' <summary>
''' Identifies a half-inning by its number and a top/bottom flag, stores it as text, and orders it
''' with the top half before the bottom of the same inning.
''' </summary>
Friend Class InningInfo

    Public Inning As Inning
    Public TimesOfInning As Integer
    Public IsTop As Boolean

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Reads the form written by ToRecordString, e.g. "3,True"; the Inning field is not restored.
    ''' </summary>
    Public Sub New(ByVal prm As String)

        Dim p() As String = prm.Split(","c)
        Me.TimesOfInning = Integer.Parse(p(0))
        Me.IsTop = Boolean.Parse(p(1))

    End Sub

    Public Function ToRecordString() As String

        Dim parameters As New System.Collections.Generic.List(Of String)
        parameters.Add(TimesOfInning.ToString)
        parameters.Add(IsTop.ToString)
        Return String.Join(",", parameters)

    End Function

    Public Function Desctiption() As String

        Return String.Format("{0}回{1}", TimesOfInning, IIf(IsTop, "表", "裏"))

    End Function

    Public Function Compare(ByVal info As InningInfo) As Integer

        If Me.TimesOfInning < info.TimesOfInning Then Return -1
        If Me.TimesOfInning > info.TimesOfInning Then Return 1
        ' For the same inning number, the top half comes first: 3 top against 3 bottom gives -1.
        If Me.IsTop And Not info.IsTop Then Return -1
        If Not Me.IsTop And info.IsTop Then Return 1
        Return 0

    End Function

End Class
