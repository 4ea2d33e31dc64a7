Option Strict On
Option Explicit On 
Imports System.Xml

''' <summary>
''' NE holds one parsed action: its source XML node, its kind, the name of its target control
''' and three command arrays (main, pre and post). The shared QB, RB and ExecuteSingle routines
''' run those arrays against controls.
''' </summary>
Public Class NE

#Region "Member Variables"

    ''' <summary>
    ''' The action element itself. Its last child node may be rewritten in place when snippet
    ''' calls are expanded, and VB clears it.
    ''' </summary>
    Private action As XmlNode
    ''' <summary>
    ''' Compared against OH.TF, OH.QF, OH.RF, OH.SF and OH.UF to choose both the parsing in
    ''' processMe and the dispatch in QB; it defaults to OH.TF when the attribute is absent.
    ''' </summary>
    Private actionType As String ' Action/Command/etc
    ''' <summary>
    ''' Name of the control the commands run against. MG.FindControl resolves it under the parent control
    ''' at run time, and it is empty when the attribute is missing.
    ''' </summary>
    Private variableName As String
    Private objectCreate As String
    Private variableCreate As String
    Private processCreate As String
    ''' <summary>
    ''' Read from the XML only for process-type actions; it stays 1 for every other kind and is
    ''' handed to DD.
    ''' </summary>
    Private defaultValue As Integer
    ''' <summary>
    ''' Main command lines from the last child's text, split on the EM.C(9740) separator. The
    ''' array stays Nothing when that text is empty, and ProcessLoopCmds then leaves references
    ''' Nothing as well.
    ''' </summary>
    Private commands() As String
    ''' <summary>
    ''' Pre and post command lines run before and after every execution of this action,
    ''' whichever loop segment is chosen.
    ''' </summary>
    Private preCommands() As String
    Private postCommands() As String

    Private references As System.Collections.ArrayList ' start index of each loop in commands
#End Region

    ''' <summary>
    ''' Shared values resolved once and matched with StartsWith against trimmed lines, so the
    ''' exact leading text decides whether a line is a loop line or a command.
    ''' </summary>
    Private Shared loopPrefix As String = EM.C(705)
    Private Shared commandPrefix As String = EM.C(14799)
    Private Shared quoteMark As String = EM.C(22634)

#Region "Properties"

    Public Function Z() As String
        Return Me.variableName
    End Function
    Public Function AB() As String
        Return actionType
    End Function

    Public Function BB() As String
        Return Me.objectCreate
    End Function
    Public Function CB() As String
        Return Me.variableCreate
    End Function
    Public Function DB() As String
        Return Me.processCreate
    End Function
    Public Function EB() As Integer
        Return Me.defaultValue
    End Function

    ''' <summary>
    ''' Returns the reference count minus one. References hold the -1 start, each loop position
    ''' and the end index, so an action with one loop line has three entries and this returns 2.
    ''' </summary>
    Public Function FB() As Integer
        Return references.Count - 1
    End Function
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Fields are reset before the attributes are read, so kinds that read no settings (the
    ''' return kind) still have empty strings, Nothing arrays and a default of 1.
    ''' </summary>
    Public Sub New(ByVal actionNodeIn As XmlNode)
        action = actionNodeIn
        variableName = ""
        commands = Nothing
        preCommands = Nothing
        postCommands = Nothing
        references = Nothing
        objectCreate = ""
        variableCreate = ""
        processCreate = ""
        defaultValue = 1
        Dim actionAttributes As XmlAttributeCollection = actionNodeIn.Attributes
        variableName = OH.FI(actionAttributes, OH.KF, "", False)
        actionType = OH.FI(actionAttributes, OH.BC, OH.TF, False)

        ' Runs last because it branches on actionType, which must already be read from the
        ' attributes.
        Me.processMe()
    End Sub
#End Region

    Private Sub processMe()
        ' populate references
        Dim actionAttributes As XmlAttributeCollection = action.Attributes
        ' Every kind except return reads its own extra attribute and then parses the child
        ' nodes the same way; return actions keep no commands at all.
        If actionType = OH.TF Then
            ' action
            processActionSettings()
        ElseIf actionType = OH.QF Then
            ' object
            objectCreate = OH.JI(actionAttributes, OH.NF, EM.C(12069))
            processActionSettings()
        ElseIf actionType = OH.RF Then
            ' defined
            variableCreate = OH.JI(actionAttributes, OH.NF, EM.C(12069))
            processActionSettings()
        ElseIf actionType = OH.SF Then
            ' process
            processCreate = OH.FI(actionAttributes, OH.LF, "", False)
            ' Falls back to 1 when the OH.MF attribute is missing.
            defaultValue = OH.DI(actionAttributes, OH.MF, 1)
            processActionSettings()
        ElseIf actionType = OH.UF Then
            ' return: nothing to prepare
        End If
    End Sub
    Private Sub processActionSettings()
        ' The order matters. Snippet calls are expanded in the XML text first, so that
        ' ProcessActionXML splits the expanded text and ProcessLoopCmds indexes the final
        ' commands array.
        If action.ChildNodes.Count > 0 Then
            ' check for const/var references
            ProcessActionReferenceNodes()
            ' convert action from XML form to string arrays
            ProcessActionXML()
            ' preprocess loopcmds
            ProcessLoopCmds()
        End If
    End Sub
    ''' <summary>
    ''' Only the final child node can carry main command text. If that child is a pre, post or
    ''' reference element the result is empty, and the action gets no main commands.
    ''' </summary>
    Private Function GetLastActionXML() As String
        Dim index As Integer = action.ChildNodes.Count - 1
        Dim retVal As String = ""
        Dim node As XmlNode = action.ChildNodes.Item(index)
        ' pre, post and reference nodes hold no action text
        If node.Name = OH.YB Then
        ElseIf node.Name = OH.ZB Then
        ElseIf node.Name = OH.AC Then
        Else
            retVal = action.ChildNodes.Item(index).InnerText
        End If
        Return retVal
    End Function
    Private Function GetActionTextAsXML() As String
        Dim valuesXML As String = OH.ZH(action, OH.YB, "")
        Return valuesXML
    End Function
    Private Function GetActionVarsAsXML() As String
        Dim varsXML As String = OH.ZH(action, OH.ZB, "")
        Return varsXML
    End Function
    ''' <summary>
    ''' Writes into the same last child that GetLastActionXML reads, so the change lands in the
    ''' loaded XML document.
    ''' </summary>
    Private Sub SetLastActionXML(ByVal xml As String)
        Dim index As Integer = action.ChildNodes.Count - 1
        action.ChildNodes.Item(index).InnerText = xml
    End Sub
    Private Function GetPrevActions() As XmlNodeList
        Dim objNodes As XmlNodeList = action.SelectNodes(OH.AC)
        Return objNodes
    End Function
    ''' <summary>
    ''' Expands snippet calls. Each reference node gives a name and a body. Every place where
    ''' the command prefix, that name and EM.C(15742) appear in the main text, running up to the
    ''' next EM.C(9740), is one call. The call is split by SplitCondensr, and argument i
    ''' replaces the placeholder built from EM.C(20933), i and EM.C(20938) in a copy of the
    ''' body. That copy then replaces the call in the text.
    ''' </summary>
    Private Sub ProcessActionReferenceNodes()
        Dim actionValues As String = GetLastActionXML()
        If actionValues.Length > 0 Then
            Dim objNodes As XmlNodeList = GetPrevActions()
            Dim name, findText, replaceText As String
            Dim replaceIndex, findIndex, replaceLength As Integer
            Dim strA, strB As String
            For Each objNode As XmlNode In objNodes
                name = OH.FI(objNode.Attributes, OH.DC, "", False)
                replaceText = objNode.InnerText.Trim

                ' Nodes with no name or an empty body are skipped, and any calls to them stay
                ' in the text unchanged.
                If name.Length > 0 And replaceText.Length() > 0 Then
                    name = commandPrefix + name + EM.C(15742)
                    replaceIndex = actionValues.IndexOf(name)
                    Do While replaceIndex > -1
                        findIndex = replaceIndex
                        replaceLength = actionValues.IndexOf(EM.C(9740), findIndex + 1)
                        If replaceLength = -1 Then replaceLength = actionValues.Length
                        findText = actionValues.Substring(findIndex, replaceLength - findIndex)
                        Dim unsplit() As String = SplitCondensr(findText)
                        ' Element 0 is the call's own command word, so arguments start at 1. A
                        ' call with two arguments fills placeholders 1 and 2 and leaves a
                        ' placeholder 3 as written.
                        Dim cntr As Integer = unsplit.Length - 1
                        ' A fresh copy is taken for each call so that one call's arguments
                        ' never carry into the next.
                        Dim replaceTextL As String = replaceText
                        For i As Int32 = 1 To cntr Step 1
                            replaceTextL = replaceTextL.Replace(EM.C(20933) + CStr(i) + EM.C(20938), unsplit(i))
                        Next
                        strA = actionValues.Substring(0, findIndex)
                        strB = actionValues.Substring(replaceLength)
                        actionValues = strA + replaceTextL + strB
                        ' rescan for other instances of name
                        replaceIndex = actionValues.IndexOf(name, replaceIndex + 1)
                    Loop
                End If
            Next objNode
            ' Written back even when nothing matched, so the last child always holds the text
            ' ProcessActionXML will split.
            SetLastActionXML(actionValues)
        End If
    End Sub

    ''' <summary>
    ''' All three sources are split the same way. Text containing the separator after its first
    ''' character becomes many lines, other non-empty text becomes a one-element array, and
    ''' empty text leaves the array Nothing.
    ''' </summary>
    Private Sub ProcessActionXML()

        Dim actionValues As String = GetLastActionXML()
        If actionValues.Trim.IndexOf(EM.C(9740)) > 0 Then
            commands = Split(actionValues.Trim, EM.C(9740))
        ElseIf actionValues.Trim.Length > 0 Then
            ReDim commands(0)
            commands(0) = actionValues.Trim
        End If
        ' Pre commands come from the OH.YB element's text and post commands from the OH.ZB
        ' element's, both read through OH.ZH.
        actionValues = GetActionTextAsXML()
        If actionValues.Trim.IndexOf(EM.C(9740)) > 0 Then
            preCommands = Split(actionValues.Trim, EM.C(9740))
        ElseIf actionValues.Trim.Length > 0 Then
            ReDim preCommands(0)
            preCommands(0) = actionValues.Trim
        End If
        actionValues = GetActionVarsAsXML()
        If actionValues.Trim.IndexOf(EM.C(9740)) > 0 Then
            postCommands = Split(actionValues.Trim, EM.C(9740))
        ElseIf actionValues.Trim.Length > 0 Then
            ReDim postCommands(0)
            postCommands(0) = actionValues.Trim
        End If
    End Sub

    Private Sub ProcessLoopCmds()
        ' Record where each loop command starts in the command array

        If commands Is Nothing Then
            Exit Sub
        End If

        ' Built as a -1 start, then each loop line's index, then one past the last index. For
        ' commands a, loop, b, c, loop, d this gives -1, 1, 4, 6. Segment 0 runs a, segment 1
        ' runs b and c, segment 2 runs d, and segment 3 starts at 6 and runs nothing.
        references = New System.Collections.ArrayList
        references.Add(-1)
        Dim I As Integer = -1, Count As Integer = commands.GetLength(0) - 1
        While (I < Count)
            I += 1
            Dim s As String = commands(I).Trim
            If (s.StartsWith(loopPrefix)) Then
                ' Found a 'loop' command
                references.Add(I)
            End If
        End While
        references.Add(Count + 1)

    End Sub

    ''' <summary>
    ''' Guarded by a static flag shared by all calls of this overload, so a call made while one
    ''' is running returns without doing anything. After seq.SlideShowEventHandler(childNode), the
    ''' sequence's GetCurrentSlideShowSlide and GetSlideOEContext supply the index and action list, which go to the other overload together with the
    ''' sequence's parent control.
    ''' </summary>
    Public Shared Sub QB(ByVal seq As KE, ByVal childNode As KE.SlideShowEventEnum)
        Static isExecuting As Boolean
        If Not isExecuting Then
            isExecuting = True
            Try
                seq.SlideShowEventHandler(childNode)
                Dim curActionIndex As Integer = seq.GetCurrentSlideShowSlide()
                Dim curActionList As OE = seq.GetSlideOEContext()
                ' A slide show loaded with no slide data has no action list to run.
                If curActionList IsNot Nothing Then NE.QB(curActionList, curActionIndex, seq.Parent)
            Finally
                isExecuting = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs every action in the list, last to first, against the child control named by each
    ''' action. Its own static flag stops it re-entering itself, separately from the other
    ''' overload's flag.
    ''' </summary>
    Public Shared Sub QB(ByVal actionList As OE, ByVal actionIndex As Integer, ByVal parentControl As System.Windows.Forms.Control)
        Static isExecuting As Boolean
        If Not isExecuting Then
            isExecuting = True
            Try
                Dim child As System.Windows.Forms.Control
                Dim numActions As Integer = actionList.E()
                For index As Integer = numActions - 1 To 0 Step -1
                    Dim action As NE = actionList.D(index)
                    ' An index of -1 is resolved from the current action's OH.PF attribute, or
                    ' else from OH.MI starting at 1 with the parent control. Once resolved it is
                    ' no longer -1, so the remaining actions in this loop reuse it.
                    If actionIndex = -1 Then
                        ' not supplied as parameter; look for visiting or control = -1
                        Dim xmlAttributes As XmlAttributeCollection = action.action.Attributes
                        actionIndex = OH.DI(xmlAttributes, OH.PF, -1)
                        If actionIndex = -1 Then
                            ' not found; use index counter for visiting or control
                            actionIndex = OH.MI(xmlAttributes, OH.PF, 1, parentControl)
                        End If
                    End If
                    Dim name As String = action.Z
                    Dim actType As String = action.AB
                    ' Command-kind actions whose control is not found reach ExecO with Nothing,
                    ' which reports the command instead of running it.
                    child = MG.FindControl(name, parentControl)
                    ' Command, defined and return actions pass the index minus one, while object
                    ' and process actions pass it unchanged. For a command action, index 1 selects
                    ' references(0), meaning the lines before the first loop line.
                    If (actType = OH.TF) Then
                        ' command
                        ExecuteSingle(actionIndex - 1, action, child)
                    ElseIf (actType = OH.QF) Then
                        ' object
                        Dim objCreate As String = action.BB
                        ' CType throws InvalidCastException when the named control is not an HD;
                        ' the same holds for the defined and process branches.
                        Dim objTarget As HD = CType(child, HD)
                        ' Only the pre and post commands run here, around the creation call; the
                        ' main commands are not used by this kind.
                        ExecuteSingle(action.preCommands, -1, child)
                        objTarget.AddMonomerLabel(actionIndex, objCreate)
                        ExecuteSingle(action.postCommands, -1, child)
                    ElseIf (actType = OH.RF) Then
                        ' defined
                        Dim varCreate As String = action.CB
                        Dim varTarget As HD = CType(child, HD)
                        ExecuteSingle(action.preCommands, -1, child)
                        varTarget.AddChainLabel(actionIndex - 1, varCreate)
                        ExecuteSingle(action.postCommands, -1, child)
                    ElseIf (actType = OH.SF) Then
                        ' process
                        Dim processCreate As String = action.DB
                        Dim defaultValue As Integer = action.EB
                        Dim processTarget As HD = CType(child, HD)
                        ExecuteSingle(action.preCommands, -1, child)
                        processTarget.AddResidueLabel(actionIndex, processCreate, defaultValue)
                        ExecuteSingle(action.postCommands, -1, child)
                    ElseIf (actType = OH.UF) Then
                        ' return
                        Dim retVal As GD = CType(child, GD)
                        If Not retVal Is Nothing Then
                            retVal.JumpToFrame(actionIndex - 1)
                        End If
                    End If
                Next
            Finally
                isExecuting = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs segment 0 of each action (the lines before its first loop line) wrapped in pre and
    ''' post commands, last action first. The count never changes, and neither the action kind
    ''' nor its attributes are consulted.
    ''' </summary>
    Public Shared Sub RB(ByVal actionList As OE, ByVal parentControl As System.Windows.Forms.Control)

        Dim child As System.Windows.Forms.Control
        Dim numActions As Integer = actionList.E()
        Dim count As Integer = 0
        For index As Integer = numActions - 1 To 0 Step -1
            Dim action As NE = actionList.D(index)
            Dim name As String = action.Z
            child = MG.FindControl(name, parentControl)
            ExecuteSingle(count, action, child)
        Next index
    End Sub

    ''' <summary>
    ''' Pre and post commands run even when lc is past the last reference: with references -1,
    ''' 1, 4, 6, an lc of 4 runs only pre and post.
    ''' </summary>
    Private Shared Sub ExecuteSingle(ByVal lc As Integer, ByVal act As NE, ByVal target As System.Windows.Forms.Control)
        ExecuteSingle(act.preCommands, -1, target)
        If Not act.references Is Nothing AndAlso lc < act.references.Count Then

            Dim start As Integer = CInt(act.references.Item(lc))
            ExecuteSingle(act.commands, start, target)
        End If
        ExecuteSingle(act.postCommands, -1, target)
    End Sub
    ''' <summary>
    ''' Starts at start plus one and stops at the first loop line or the end, so a start of -1
    ''' means from the top. Loop lines never run themselves, and lines starting with neither
    ''' prefix are skipped.
    ''' </summary>
    Private Shared Sub ExecuteSingle(ByVal arr() As String, ByVal start As Integer, ByVal target As System.Windows.Forms.Control)
        If arr Is Nothing Then
            Exit Sub
        End If
        Dim I As Integer = start, Count As Integer = arr.GetLength(0) - 1
        While (I < Count)
            I += 1
            Dim s As String = arr(I).Trim
            If (s.StartsWith(loopPrefix)) Then
                Exit While
            ElseIf (s.StartsWith(commandPrefix)) Then
                Dim CmdSplit() As String = SplitCondensr(s)
                Call ExecO(target, CmdSplit)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Splits a command line into fields on EM.C(15742), then rejoins quoted runs. A token
    ''' holding one quote mark toggles the in-quote state. Tokens inside a quote are joined back
    ''' with EM.C(15742) and the others with EM.C(9740), and the result is split on EM.C(9740).
    ''' So cmd, "a, b becomes cmd and one field holding a, the separator and b, with quote marks
    ''' removed. Empty or Nothing input gives Nothing.
    ''' </summary>
    Private Shared Function SplitCondensr(ByVal s As String) As String()
        If s Is Nothing Then
            Return Nothing
        ElseIf s.Length = 0 Then
            Return Nothing
        End If
        Dim QouteIndex As Integer, Count As Integer
        Dim InQoute As Boolean, IsMultiline As Boolean
        Dim NewString, t As String
        Dim CmdSplit() As String = Split(s.Trim, EM.C(15742))

        Count = CmdSplit.GetLength(0) - 1
        Dim I As Integer
        NewString = ""
        InQoute = False
        IsMultiline = False
        For I = 0 To Count
            t = CmdSplit(I).Trim
            QouteIndex = t.IndexOf(quoteMark)
            ' A token with two quote marks sets IsMultiline and also flips InQoute.
            ' IsMultiline is reset only by the next token containing a quote mark, so until
            ' then every token is appended with EM.C(9740) as its own field.
            If QouteIndex <> -1 Then
                ' Has a Qoute
                IsMultiline = False
                QouteIndex = t.IndexOf(quoteMark, QouteIndex + 1)
                If QouteIndex <> -1 Then
                    ' Has Two Qoutes
                    IsMultiline = True
                End If
                t = t.Replace(quoteMark, "")
                InQoute = Not InQoute
            End If
            If (Not InQoute) And (Not IsMultiline) Then
                NewString = NewString + t + EM.C(9740)
            ElseIf InQoute And (Not IsMultiline) Then
                NewString = NewString + t + EM.C(15742)
            ElseIf IsMultiline Then
                NewString = NewString + t + EM.C(9740)
            End If
        Next
        Dim NewSplit() As String = Split(NewString.Trim, EM.C(9740))
        Return NewSplit
    End Function
    ''' <summary>
    ''' Dispatches on the first field, lower-cased on both sides so matching ignores case.
    ''' Arguments are fields 1 to 3, converted with CInt, CDbl, CSng or Convert.ToUInt32, which
    ''' read with the current culture and throw on text that is not a number. A missing field
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Private Shared Sub ExecO(ByVal target As System.Windows.Forms.Control, ByVal CmdSplit() As String)

        ' A missing target is reported through the shared FG.A instance with the command word
        ' in the message, and no command runs.
        If target Is Nothing Then
            Dim fmm As FG = FG.A
            fmm.HK(EM.C(20941) + CmdSplit(0).Trim + EM.C(21002))
        Else
            Select Case CmdSplit(0).Trim.ToLower
                Case EM.C(21005).ToLower
                    ' These first cases act on a GD target; any other control type throws on
                    ' the cast.
                    CType(target, GD).GotoFrame(CInt(CmdSplit(1)))
                Case EM.C(21026).ToLower
                    CType(target, GD).bgColor(CmdSplit(1))
                Case EM.C(21043).ToLower
                    CType(target, GD).SetVariable(CmdSplit(1), CmdSplit(2))
                Case EM.C(21068).ToLower
                    CType(target, GD).Play()
                Case EM.C(21079).ToLower
                    CType(target, GD).flashVars(CmdSplit(1))
                Case EM.C(21100).ToLower
                    CType(target, GD).scaleMode(CInt(CmdSplit(1)))


                Case EM.C(21121).ToLower
                    CType(target, HD).ShowDistanceFromSpecs(CmdSplit(1), CmdSplit(2))

                ' Cases with two labels accept either of two spellings for the same call.
                Case EM.C(21138).ToLower, EM.C(21159).ToLower
                    CType(target, HD).myM.put_BackColor(Convert.ToUInt32(CmdSplit(1)))
                Case EM.C(21186).ToLower, EM.C(21219).ToLower
                    CType(target, HD).myM.put_GraphicsQuality(CInt(CmdSplit(1)))
                Case EM.C(21258).ToLower, EM.C(21279).ToLower
                    CType(target, HD).myM.put_LineWidth(CDbl(CmdSplit(1)))
                Case EM.C(21306).ToLower, EM.C(21319).ToLower
                    CType(target, HD).myM.put_Mouse(CInt(CmdSplit(1)))
                Case EM.C(21338).ToLower, EM.C(21353).ToLower
                    CType(target, HD).SetSource(CmdSplit(1), True)
                Case EM.C(21374).ToLower, EM.C(21385).ToLower
                    CType(target, HD).myM.put_Spin(CInt(CmdSplit(1)))
                Case EM.C(21402).ToLower, EM.C(21425).ToLower
                    CType(target, HD).myM.put_Projection(CInt(CmdSplit(1)))
                Case EM.C(21454).ToLower, EM.C(21473).ToLower
                    CType(target, HD).myM.put_DepthCue(CInt(CmdSplit(1)))
                Case EM.C(21498).ToLower
                    CType(target, HD).AddChainLabel(CInt(CmdSplit(1)), CmdSplit(2))
                Case EM.C(21533).ToLower
                    CType(target, HD).AddMonomerLabel(CInt(CmdSplit(1)), CmdSplit(2))


                ' These two act on the target's parent as a ZD rather than on the target. The
                ' second passes the target's name and the whole field array.
                Case EM.C(21566).ToLower
                    CType(target.Parent, ZD).CC()
                Case EM.C(21605).ToLower
                    CType(target.Parent, ZD).DC(target.Name, CmdSplit)

                Case EM.C(21640).ToLower
                    CType(target, HD).myM.SetDisplayStyle(CmdSplit(1), CmdSplit(2))
                Case EM.C(21673).ToLower
                    CType(target, HD).myM.SetAtomDisplayStyle(CmdSplit(1))
                Case EM.C(21714).ToLower
                    CType(target, HD).myM.SetDNADisplayStyle(CmdSplit(1))
                Case EM.C(21753).ToLower
                    CType(target, HD).myM.SetLabelDisplayStyle(CmdSplit(1))
                Case EM.C(21796).ToLower
                    CType(target, HD).myM.SetProteinDisplayStyle(CmdSplit(1))
                Case EM.C(21843).ToLower
                    CType(target, HD).myM.SetSurfaceDisplayStyle(CmdSplit(1))

                Case EM.C(21890).ToLower
                    CType(target, HD).myM.SetColor(Convert.ToUInt32(CmdSplit(1)))
                Case EM.C(21909).ToLower
                    CType(target, HD).myM.SetColorScheme(CmdSplit(1), CmdSplit(2))
                Case EM.C(21940).ToLower
                    CType(target, HD).myM.SetAtomColorScheme(CmdSplit(1))
                Case EM.C(21979).ToLower
                    CType(target, HD).myM.SetSurfaceColorScheme(CmdSplit(1))

                Case EM.C(22024).ToLower
                    CType(target, HD).myM.SurfaceCreate()
                Case EM.C(22053).ToLower, EM.C(22084).ToLower
                    CType(target, HD).myM.SurfacesRemove()

                Case EM.C(22113).ToLower
                    CType(target, HD).myM.LabelsAdd()
                Case EM.C(22134).ToLower
                    CType(target, HD).myM.LabelsRemove()

                Case EM.C(22161).ToLower
                    CType(target, HD).myM.MonitorCreate(CmdSplit(1))
                Case EM.C(22190).ToLower, EM.C(22221).ToLower
                    CType(target, HD).myM.MonitorsRemove()

                ' Unlike the cases around them, these call HD's own members rather than MB,
                ' passing True as the second argument.
                Case EM.C(22250).ToLower
                    Dim selTarget As HD = CType(target, HD)
                    selTarget.LoadFile(CmdSplit(1), True)
                Case EM.C(22275).ToLower
                    Dim q As HD = CType(target, HD)
                    q.ImportFile(CmdSplit(1), True)
                Case EM.C(22306).ToLower
                    CType(target, HD).myM.Undo()
                Case EM.C(22317).ToLower
                    CType(target, HD).myM.Redo()
                Case EM.C(22328).ToLower
                    CType(target, HD).myM.Cut()
                Case EM.C(22337).ToLower
                    CType(target, HD).myM.Copy()
                Case EM.C(22348).ToLower
                    CType(target, HD).myM.Paste()
                Case EM.C(22361).ToLower
                    CType(target, HD).myM.Delete()


                Case EM.C(22376).ToLower
                    CType(target, HD).myM.SelectAll()
                Case EM.C(22397).ToLower
                    CType(target, HD).myM.UnselectAll()
                Case EM.C(22422).ToLower
                    CType(target, HD).myM.SetObjectProperty(CmdSplit(1), CmdSplit(2))
                Case EM.C(22459).ToLower
                    CType(target, HD).myM.SelectFromSpec(CmdSplit(1))

                Case EM.C(22490).ToLower
                    CType(target, HD).myM.Rotate(CSng(CmdSplit(1)), CSng(CmdSplit(2)), CSng(CmdSplit(3)))
                Case EM.C(22505).ToLower
                    CType(target, HD).myM.Translate(CSng(CmdSplit(1)), CSng(CmdSplit(2)), CSng(CmdSplit(3)))
                Case EM.C(22526).ToLower
                    CType(target, HD).myM.Zoom(CSng(CmdSplit(1)))
                Case EM.C(22537).ToLower
                    CType(target, HD).myM.FitToView()
                Case EM.C(22558).ToLower
                    CType(target, HD).myM.Refresh()

                ' An unknown command word is reported through the target's top-level form,
                ' which must be an FG. The message wraps the word in EM.C(22575) and
                ' EM.C(21002).
                Case Else
                    Dim m As FG = CType(target.TopLevelControl, FG)
                    m.HK(EM.C(22575) + CmdSplit(0).Trim + EM.C(21002))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' After this the instance holds no commands and no XML node, so it must not be executed
    ''' again.
    ''' </summary>
    Public Sub VB()
        ' release references
        commands = Nothing
        preCommands = Nothing
        postCommands = Nothing
        references = Nothing
        ' dereference xml action structure
        action = Nothing
    End Sub
End Class
'======================================================================================================

Public Class OE
    Private actionsXML As XmlNodeList
    ''' <summary>
    ''' Holds the NE instances in the same order as the XML nodes they were built from.
    ''' </summary>
    Private actionList As System.Collections.ArrayList = New System.Collections.ArrayList

    ''' <summary>
    ''' Builds one NE per node in document order, and each NE may rewrite its node's last child
    ''' while expanding snippets. QB and RB walk the list from the end, so the last node runs
    ''' first.
    ''' </summary>
    Public Sub New(ByVal actions As XmlNodeList)

        actionsXML = actions
        Dim actionNode As XmlNode
        For Each actionNode In actions
            actionList.Add(New NE(actionNode))
        Next
    End Sub

    ' this constructor takes and wraps a single XML action node inside an arraylist
    Public Sub New(ByVal actionNode As XmlNode)
        actionsXML = Nothing
        actionList.Add(New NE(actionNode))

    End Sub

    ' this routine gets an action from the list by index
    Public Function D(ByVal index As Integer) As NE
        Return CType(actionList.Item(index), NE)

    End Function

    ' this routine returns the number of actions in the cycle
    Public Function E() As Integer
        Return actionList.Count

    End Function

    'Unload routine for ActionCycle
    Public Sub I()

        actionsXML = Nothing
        ' If a list exists, remove the actions from the list

        If Not actionList Is Nothing Then
            Dim idx As Integer
            Dim lastIndex As Integer = E() - 1
            For idx = lastIndex To 0 Step -1
                Dim action As NE = D(idx)
                actionList.Remove(action)
                action.VB()
                action = Nothing
            Next idx

            actionList = Nothing
        End If

    End Sub
End Class
'=======================================================================================================
