''' <summary>
''' Parses one play command string into a KakeenCommandStruct. The string holds a batter segment of
''' fielder digits and dot codes, runner segments after each "-", an optional leading "*" for a foul
''' and a "+code.flag" suffix for the result. AnalysisCommand must be called before CommandData is
''' read; it runs setResult, then setFair, then gives the first segment to batterStruct and each
''' later segment to flowStruct. Runner segments chain: each one starts from the last fielder of the
''' segment before it, and each runner it resolves is cleared from the runner status array. Once a
''' runner has been resolved, a segment that resolves no runner is read as the return throw.
''' </summary>
Friend Class KakeenCommand

    ''' <summary>
    ''' Shrinks as parsing proceeds: setResult cuts off the "+" suffix and setFair removes the
    ''' leading "*", so later steps see only fielder and runner segments.
    ''' </summary>
    Private MyCmd As String
    ''' <summary>
    ''' Index 0 to 2 is first to third base, and 1 marks a runner on that base; the constructor
    ''' replaces this array with the caller's own.
    ''' </summary>
    Private MyRunnerStatus As Integer() = New Integer(2) {}
    Private MyFair As Boolean = True
    ''' <summary>
    ''' Batter flow of up to nine fielder codes; unused slots stay 0.
    ''' </summary>
    Private MyFlow As Integer() = New Integer(8) {}
    ''' <summary>
    ''' Start fielder and first receiving fielder of the return throw, taken from the first two
    ''' slots of that segment's flow.
    ''' </summary>
    Private MyReturnFlow As Integer() = New Integer(1) {}
    Private MyDropPoint As Baseball.DropPoint
    Private MyLine As Baseball.BallLineType = Baseball.BallLineType.Grounder

    ''' <summary>
    ''' 0 or 1; set from the batter's error mark, then overridden by each return-throw segment.
    ''' </summary>
    Private MyErrorFlow As Integer = 0
    Private MyOutType As Baseball.OutType = Baseball.OutType.CatchOut
    Private MyResult As Baseball.KakeenResult = Baseball.KakeenResult.Out
    Private MyGidaGarami As Boolean = False
    ''' <summary>
    ''' Number of runners resolved from the runner segments.
    ''' </summary>
    Private MyPass As Integer = 0
    Private MyRunnerPinchFlows As New List(Of Baseball.RunnerPinchFlow)

    Public Sub New(ByVal cmd As String, ByVal runnerStatus As Integer())
        MyCmd = cmd
        ' The array reference is kept rather than copied, so AnalysisCommand's clearing of
        ' resolved runners also changes the caller's array.
        MyRunnerStatus = runnerStatus
    End Sub

    Public Sub AnalysisCommand()
        ' setResult must run first, because it removes the "+" suffix and its Itiruida result
        ' changes how batterStruct maps fielders. setFair then strips the foul mark, which
        ' batterStruct would otherwise read as an unknown character and stop on before reading any
        ' fielder.
        setResult()
        setFair()
        ' For "*63-/14+11", setResult leaves "*63-/14" with result Out, setFair leaves "63-/14"
        ' with Fair False, and the split gives batter "63" and runner segment "/14".
        Dim cmdLines = MyCmd.Split("-")
        Dim cmdLine As String = cmdLines(0)
        Dim batterStruct As New batterStruct(cmdLine, Me.MyResult = Baseball.KakeenResult.Itiruida)
        MyFlow = batterStruct.Flow
        MyDropPoint = batterStruct.DropPoint
        MyLine = batterStruct.Line
        ' MyErrorFlow becomes 1 when the "*" follows the fielder at index FlowCount - 1. An error
        ' flagged elsewhere, or no "*" at all (ErrorFlow = -1), leaves it 0. With no fielder at
        ' all, -1 equals FlowCount - 1, so it is 1: the receiving fielder, as the form's default.
        If batterStruct.ErrorFlow = (AppTools.FlowCount(MyFlow) - 1) Then
            MyErrorFlow = 1
        End If
        MyOutType = batterStruct.OutType
        ' The loop leaves the last nonzero fielder of the batter flow here, for example 3 for
        ' "63"; with no fielder it stays 0. The first runner segment starts from it.
        Dim firstFlow As Integer
        Dim i As Integer
        For i = 0 To 8
            If MyFlow(i) > 0 Then
                firstFlow = MyFlow(i)
            End If
        Next
        ' Stays -1 until a segment resolves a runner; segments with no runner before that point
        ' are ignored.
        Dim lastRunner As Integer = -1
        Dim flowStruct As flowStruct
        For i = 1 To cmdLines.Length - 1
            ' Only the first runner segment (i = 1) may take the lone runner on base without a "/"
            ' prefix.
            flowStruct = New flowStruct(cmdLines(i), firstFlow, MyRunnerStatus, i = 1)
            If flowStruct.Runner > -1 Then
                Dim newItem As New Baseball.RunnerPinchFlow
                newItem.Runner = flowStruct.Runner
                newItem.PinchFlow = flowStruct.PinchFlow
                newItem.ErrorFlowIndex = flowStruct.ErrorFlowIndex
                MyRunnerPinchFlows.Add(newItem)
                ' Clearing the base means that a later segment naming the same base resolves no
                ' runner and is handled as a return throw.
                MyRunnerStatus(flowStruct.Runner) = 0
                ' Chains the next segment to this one: "/14" starting from 3 gives PinchFlow 3, 4,
                ' so the next segment starts from 4.
                firstFlow = flowStruct.lastFlow
                lastRunner = flowStruct.Runner
            ElseIf lastRunner > -1 Then
                ' Only the first two slots are kept. Each such segment overwrites the previous
                ' return flow and resets the error flag, so the last one wins.
                MyReturnFlow(0) = CInt(flowStruct.PinchFlow(0))
                MyReturnFlow(1) = CInt(flowStruct.PinchFlow(1))
                MyErrorFlow = 0
                ' ErrorFlowIndex above 0 means the "*" followed a fielder typed in this segment,
                ' not just the start fielder.
                If MyReturnFlow(1) > 0 And flowStruct.ErrorFlowIndex > 0 Then
                    MyErrorFlow = 1
                End If
            End If
            flowStruct = Nothing
        Next i
        MyPass = MyRunnerPinchFlows.Count


    End Sub

    ''' <summary>
    ''' Builds a new structure on each read, but Flow, ReturnFlow and RunnerPinchFlows still refer
    ''' to this object's arrays and list. If read before AnalysisCommand, it returns the field
    ''' initializers.
    ''' </summary>
    Public ReadOnly Property CommandData As KakeenCommandStruct
        Get
            CommandData.DropPoint = MyDropPoint
            CommandData.ErrorFlow = MyErrorFlow
            CommandData.OutType = MyOutType
            CommandData.Fair = MyFair
            CommandData.GidaGarami = MyGidaGarami
            CommandData.Line = MyLine
            CommandData.Pass = MyPass
            CommandData.Flow = MyFlow
            CommandData.ReturnFlow = MyReturnFlow
            CommandData.Result = MyResult
            CommandData.RunnerPinchFlows = MyRunnerPinchFlows
        End Get
    End Property

    ''' <summary>
    ''' The text after the first "+" is read as "code.flag", and any text after a second "+" is
    ''' dropped. A code not listed keeps Out, and a flag of 1 sets GidaGarami. For example, "6+1.1"
    ''' leaves cmd "6" with Itiruida and GidaGarami True.
    ''' </summary>
    Private Sub setResult()
        Dim value As String = MyCmd
        Dim values As String() = value.Split("+")
        If values.Length > 1 Then '' +があった場合
            MyCmd = values(0)
            Dim values2 As String() = values(1).Split(".")
            Select Case values2(0)
                Case "1"
                    MyResult = Baseball.KakeenResult.Itiruida
                Case "2"
                    MyResult = Baseball.KakeenResult.Sissaku
                Case "3"
                    MyResult = Baseball.KakeenResult.Sissaku
                Case "4"
                    MyResult = Baseball.KakeenResult.Itiruida
                Case "5"
                    MyResult = Baseball.KakeenResult.Niruida
                Case "6"
                    MyResult = Baseball.KakeenResult.Sanruida
                Case "7"
                    MyResult = Baseball.KakeenResult.Honruida
                Case "8"
                    MyResult = Baseball.KakeenResult.Gida
                Case "9"
                    MyResult = Baseball.KakeenResult.Gida
                Case "10"
                    MyResult = Baseball.KakeenResult.Gihi
                Case "11"
                    MyResult = Baseball.KakeenResult.Out
                Case "12"
                    MyResult = Baseball.KakeenResult.Foul
                Case "13"
                    MyResult = Baseball.KakeenResult.Safe
                Case "14"
                    MyResult = Baseball.KakeenResult.Out
                Case "15"
                    MyResult = Baseball.KakeenResult.Safe
                Case "0"
                    MyResult = Baseball.KakeenResult.Out
            End Select
            If values2.Length > 1 Then
                Select Case values2(1)
                    Case "1"
                        MyGidaGarami = True
                End Select
            End If
        Else
            MyResult = Baseball.KakeenResult.Out
        End If
    End Sub

    Private Sub setFair()
        ' Only a "*" at the very start marks a foul; a "*" after a fielder digit is an error mark,
        ' read by batterStruct or flowStruct.
        If MyCmd.Length > 0 AndAlso MyCmd.Substring(0, 1).Equals("*") Then
            '' ファールの場合
            MyFair = False
            MyCmd = MyCmd.Substring(1)
        End If
    End Sub

    ''' <summary>
    ''' Parses the batter segment on construction, consuming cmd from the front.
    ''' </summary>
    Private Structure batterStruct
        Public Flow As Integer()
        Public DropPoint As Baseball.DropPoint
        Public Line As Baseball.BallLineType
        Public ErrorFlow As Integer
        Public OutType As Baseball.OutType
        Public cmd As String
        Public isItiruida As Boolean
        Public Sub New(ByVal p_cmd As String, ByVal p_isItiruida As Boolean)
            cmd = p_cmd
            isItiruida = p_isItiruida
            ' Nine slots, matching setFlow's limit of nine fielders.
            Dim ret(8) As Integer
            Flow = ret
            DropPoint = Baseball.DropPoint.Center
            Line = Baseball.BallLineType.Grounder
            ' -1 means the segment has no error mark.
            ErrorFlow = -1
            setFlow()

        End Sub

        ''' <summary>
        ''' Reads one character at a time and looks one character ahead (cc). Fielder digits fill
        ''' Flow in order. Each "." reads the next character as the line type, then the drop point,
        ''' then the out type. A fourth "." or any other character ends parsing. For example,
        ''' "6.2.5" gives Flow(0) = 6, Fly and drop point Center.
        ''' </summary>
        Private Sub setFlow()
            Dim order As Integer = 0
            Dim i As Integer = 0
            Dim c As String
            Dim cc As String
            While cmd.Length > 0 And i < 9
                c = cmd.Substring(0, 1)
                If cmd.Length > 1 Then
                    cc = cmd.Substring(1, 1)
                Else
                    cc = ""
                End If
                cmd = cmd.Substring(1)
                Select Case c
                    Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        Flow(i) = getPositionFromCmd(c)
                        If cc.Equals("*") Then
                            '' エラー指定の場合
                            ErrorFlow = i
                            cmd = cmd.Substring(1)
                        End If
                        i = i + 1
                    ' A "0" is paired with the next character only in the first slot, so "04"
                    ' gives 10. The paired character is consumed either way, and a pair other than
                    ' 4, 6, 7 or 9 fills slot 0 with 0 but still advances i.
                    Case "0"
                        If i = 0 Then
                            Flow(0) = getPositionFromCmd(c, cc)
                            i = i + 1
                        End If
                        If cmd.Length > 0 Then
                            cmd = cmd.Substring(1)
                        End If
                    Case "."
                        Select Case order
                            Case 0
                                Select Case cc
                                    Case "1"
                                        Line = Baseball.BallLineType.Grounder
                                    Case "2"
                                        Line = Baseball.BallLineType.Fly
                                    Case "3"
                                        Line = Baseball.BallLineType.Liner
                                End Select
                            Case 1
                                Select Case cc
                                    Case "1"
                                        DropPoint = Baseball.DropPoint.LeftFront
                                    Case "2"
                                        DropPoint = Baseball.DropPoint.Front
                                    Case "3"
                                        DropPoint = Baseball.DropPoint.RightFront
                                    Case "4"
                                        DropPoint = Baseball.DropPoint.Left
                                    Case "5"
                                        DropPoint = Baseball.DropPoint.Center
                                    Case "6"
                                        DropPoint = Baseball.DropPoint.Right
                                    Case "7"
                                        DropPoint = Baseball.DropPoint.LeftOver
                                    Case "8"
                                        DropPoint = Baseball.DropPoint.Over
                                    Case "9"
                                        DropPoint = Baseball.DropPoint.RightOver
                                End Select
                            Case 2
                                Select Case cc
                                    Case "0"
                                        OutType = Baseball.OutType.CatchOut
                                    Case "1"
                                        OutType = Baseball.OutType.TouchOut
                                    Case "2"
                                        OutType = Baseball.OutType.ForceOut
                                End Select
                            Case 3
                                Exit While
                        End Select
                        ' The code character is consumed unless it is another ".", so ".." skips a
                        ' field: "..5" keeps Grounder and sets drop point Center.
                        If cmd.Length > 0 And Not cc.Equals(".") Then
                            cmd = cmd.Substring(1)
                        End If
                        order = order + 1
                    Case Else
                        Exit While
                End Select
            End While
        End Sub

        ''' <summary>
        ''' Digits 1 to 9 map to themselves. "0" with 4, 6, 7 or 9 gives 10 to 13, and "0" with
        ''' anything else gives 0. When isItiruida is set, 7 to 9 become 14 to 16 and 12 to 13
        ''' become 17 to 18.
        ''' </summary>
        Private Function getPositionFromCmd(ByVal currentCmd As String, Optional subCmd As String = "") As Integer
            Dim ret As Integer = Integer.Parse(currentCmd)
            If ret = 0 Then
                Select Case subCmd
                    Case "4"
                        ret = 10
                    Case "6"
                        ret = 11
                    Case "7"
                        ret = 12
                    Case "9"
                        ret = 13
                    Case Else
                        Return ret
                End Select
            End If
            If isItiruida Then
                Select Case ret
                    Case 7, 8, 9
                        ret = ret + 7
                    Case 12, 13
                        ret = ret + 5
                End Select
            End If
            Return ret
        End Function

    End Structure

    ''' <summary>
    ''' Parses one runner segment on construction: an optional "/" with a base digit, then fielder
    ''' digits with "*" error marks.
    ''' </summary>
    Private Structure flowStruct
        Public Runner As Integer
        Public PinchFlow As Baseball.FieldPlayer()
        Public ErrorFlowIndex As Integer
        Public cmd As String
        Public startFlow As Integer
        Public lastFlow As Integer
        Public runnerStatus As Integer()
        ''' <summary>
        ''' runnerCnt and onlyRunner start at 0 as structure fields, and onlyRunner ends as the
        ''' highest occupied base.
        ''' </summary>
        Public runnerCnt As Integer
        Public onlyRunner As Integer
        Public Sub New(ByVal p_Cmd As String, ByVal p_startFlow As Integer, ByVal p_runnerStatus As Integer(), ByVal p_isFirstFlow As Boolean)
            cmd = p_Cmd
            startFlow = p_startFlow
            runnerStatus = p_runnerStatus
            Runner = -1
            ErrorFlowIndex = -1
            Dim i As Integer
            For i = 0 To 2
                If runnerStatus(i) = 1 Then
                    runnerCnt += 1
                    onlyRunner = i
                End If
            Next
            ' onlyRunner is kept only when exactly one base is occupied and this is the first
            ' segment; a runner on second alone gives 1.
            If runnerCnt <> 1 Or Not p_isFirstFlow Then
                onlyRunner = -1
            End If
            setRunner()
            setPinchFlow()

        End Sub

        ''' <summary>
        ''' After "/", the next character is consumed whatever it is. It names a runner only if it
        ''' is 1 to 3 and that base is occupied; otherwise Runner stays -1. Without "/", the lone
        ''' runner from onlyRunner is used and no character is consumed.
        ''' </summary>
        Private Sub setRunner()
            Dim c As String = ""
            If cmd.Length > 0 Then
                c = cmd.Substring(0, 1)
            End If
            If c.Equals("/") Then
                cmd = cmd.Substring(1)
                If cmd.Length > 0 Then
                    c = cmd.Substring(0, 1)
                    Select Case c
                        Case "1"
                            If runnerStatus(0) = 1 Then
                                Runner = 0
                            End If
                        Case "2"
                            If runnerStatus(1) = 1 Then
                                Runner = 1
                            End If
                        Case "3"
                            If runnerStatus(2) = 1 Then
                                Runner = 2
                            End If
                    End Select
                    cmd = cmd.Substring(1)
                End If
            ElseIf onlyRunner > -1 Then
                Runner = onlyRunner
            End If
        End Sub

        Private Sub setPinchFlow()
            Dim rets As Baseball.FieldPlayer() = New Baseball.FieldPlayer(8) {}
            Dim c As String
            Dim i As Integer
            ' Slot 0 is the fielder where the previous segment ended, so the throw chain continues
            ' from there.
            rets(0) = startFlow
            lastFlow = CInt(rets(0))
            i = 1
            While cmd.Length > 0 And i < 9
                c = cmd.Substring(0, 1)
                cmd = cmd.Substring(1)
                Select Case c
                    Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        rets(i) = Integer.Parse(c)
                        lastFlow = rets(i)
                        i = i + 1
                    Case "*"
                        ' The "*" marks the fielder just stored, so index 0 points at the start
                        ' fielder and 1 at the first fielder typed in this segment.
                        ErrorFlowIndex = i - 1
                    Case Else
                        Exit While
                End Select
            End While
            PinchFlow = rets
        End Sub

    End Structure


    ''' <summary>
    ''' Result of AnalysisCommand as returned by CommandData; at the time of analysis, Pass equals
    ''' the count of RunnerPinchFlows.
    ''' </summary>
    Public Structure KakeenCommandStruct
        Public Fair As Boolean
        Public Flow As Integer()
        Public ReturnFlow As Integer()
        Public DropPoint As Baseball.DropPoint
        Public Line As Baseball.BallLineType
        Public ErrorFlow As Integer
        Public OutType As Baseball.OutType
        Public Result As Baseball.KakeenResult
        Public GidaGarami As Boolean
        Public Pass As Integer
        Public RunnerPinchFlows As List(Of Baseball.RunnerPinchFlow)

    End Structure

End Class
