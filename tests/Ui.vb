Imports System.Reflection
Imports GrapeCity.Win.ElTabelle

''' <summary>
''' Drives the screens as a user would: keys and clicks go through the controls' own input methods, and
''' the program's dialogs are answered as they open, their texts kept in Messages.
''' </summary>
Friend Module Ui

    Friend ReadOnly Messages As New List(Of String)
    Friend ReadOnly Replies As New Queue(Of DialogResult)
    Friend NextColor As Color = Color.Empty
    ''' <summary>The code the next code picker (frmLST000) chooses; Nothing closes it.</summary>
    Friend PickCode As String
    Private WithEvents P_objTimer As Timer

    ''' <summary>Starts answering dialogs: each message box takes the next reply (OK when none is queued).</summary>
    Friend Sub Reset()
        Messages.Clear()
        Replies.Clear()
        NextColor = Color.Empty
        PickCode = Nothing
        If P_objTimer Is Nothing Then P_objTimer = New Timer With {.Interval = 30}
        P_objTimer.Start()
    End Sub

    Private Sub P_objTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles P_objTimer.Tick
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList
            Dim objType As Type = objForm.GetType
            If objType.Name = "MessageBoxForm" AndAlso objForm.Visible AndAlso objForm.Tag Is Nothing Then
                objForm.Tag = "answered"
                Messages.Add(CStr(objType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm)))
                objForm.DialogResult = If(Replies.Count > 0, Replies.Dequeue(), DialogResult.OK)
            ElseIf TypeOf objForm Is QuaneNo.frmLST000 AndAlso objForm.Visible AndAlso objForm.Tag Is Nothing Then
                objForm.Tag = "answered"
                Dim frmPicker As QuaneNo.frmLST000 = CType(objForm, QuaneNo.frmLST000)
                Messages.Add(frmPicker.Text & ":" & String.Join(",", frmPicker.lstList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                Dim objItem As ListViewItem = frmPicker.lstList.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = PickCode)
                If objItem Is Nothing Then
                    frmPicker.btnClose.PerformClick()
                Else
                    objItem.Selected = True
                    frmPicker.btnOk.PerformClick()
                End If
            ElseIf objType.Name = "DialogForm" AndAlso objForm.Visible AndAlso objForm.Tag Is Nothing Then
                objForm.Tag = "answered"
                Dim objDialog As ColorDialog = TryCast(objType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objForm), ColorDialog)
                If objDialog IsNot Nothing Then
                    objDialog.Color = NextColor
                    CType(GetType(ColorDialog).GetField("okButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(objDialog), Button).PerformClick()
                End If
            End If
        Next
    End Sub

    Friend Sub Show(ByVal objForm As Form)
        objForm.Show()
        Pump()
    End Sub

    Friend Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Private Sub P_subInvoke(ByVal objControl As Control, ByVal strMethod As String, ByVal objArgs As EventArgs)
        Dim objMethod As MethodInfo = objControl.GetType.GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance)
        objMethod.Invoke(objControl, New Object() {objArgs})
        Pump()
    End Sub

    ''' <summary>Leaves a box: its Validating runs as when the focus moves on.</summary>
    Friend Sub Leave(ByVal objControl As Control)
        P_subInvoke(objControl, "OnValidating", New System.ComponentModel.CancelEventArgs)
    End Sub

    Friend Sub Key(ByVal objControl As Control, ByVal enmKey As Keys)
        P_subInvoke(objControl, "OnKeyDown", New KeyEventArgs(enmKey))
    End Sub

    ''' <summary>Types keys as the keyboard does: each goes to the control that has the focus, through the form's
    ''' own key processing (shortcuts, mnemonics), then to the control. vbCr is Enter.</summary>
    Friend Sub Type(ByVal objForm As Form, ByVal strKeys As String)
        For Each chrKey As Char In strKeys
            P_subSend(objForm, &H100, If(chrKey = vbCr, Keys.Enter, If(Char.IsLetterOrDigit(chrKey), CType(AscW(Char.ToUpper(chrKey)), Keys), Keys.None)))
            If chrKey <> vbCr Then P_subSend(objForm, &H102, CType(AscW(chrKey), Keys))
        Next
    End Sub

    Private Sub P_subSend(ByVal objForm As Form, ByVal intMessage As Integer, ByVal enmParam As Keys)
        Dim objFocus As Control = objForm
        Do
            Dim objChild As Control = objFocus.Controls.Cast(Of Control).FirstOrDefault(Function(c) c.ContainsFocus)
            If objChild Is Nothing Then Exit Do
            objFocus = objChild
        Loop
        Dim objMessage As Message = Message.Create(objFocus.Handle, intMessage, CType(enmParam, IntPtr), IntPtr.Zero)
        If objFocus.PreProcessControlMessage(objMessage) <> PreProcessControlState.MessageProcessed Then
            objFocus.GetType.GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objFocus, New Object() {objMessage})
        End If
        Pump()
    End Sub

    ''' <summary>Goes to a cell, opens its editor with F2, enters the text (or picks the item) and presses Enter.</summary>
    Friend Sub TypeCell(ByVal objSheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer, ByVal strText As String)
        objSheet.Focus()
        objSheet.ActivePosition = New Position(intCol, intRow)
        Key(objSheet, Keys.F2)
        Dim objEditor As Control = objSheet.Controls.Cast(Of Control).First(Function(c) c.Visible AndAlso (TypeOf c Is TextBox OrElse TypeOf c Is ComboBox))
        If TypeOf objEditor Is ComboBox Then
            Dim objCombo As ComboBox = CType(objEditor, ComboBox)
            objCombo.SelectedItem = objCombo.Items.Cast(Of Object).First(Function(i) i.ToString = strText)
        Else
            objEditor.Text = strText
        End If
        Key(objEditor, Keys.Enter)
    End Sub

    Private Function P_fncMouse(ByVal objSheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer, ByVal intClicks As Integer) As MouseEventArgs
        Dim objRect As Rectangle = objSheet.PositionToRectangle(New Position(Math.Max(intCol, 0), intRow))
        Dim intX As Integer = If(intCol < 0, 5, objRect.X + 3)
        Return New MouseEventArgs(MouseButtons.Left, intClicks, intX, objRect.Y + 3, 0)
    End Function

    Friend Sub ClickCell(ByVal objSheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer)
        P_subInvoke(objSheet, "OnMouseDown", P_fncMouse(objSheet, intCol, intRow, 1))
    End Sub

    ''' <summary>Double-clicks a cell, or the row header when intCol is -1: the second click goes to whatever the
    ''' first one put under the mouse, such as the editor of a cell that was active.</summary>
    Friend Sub DoubleClickCell(ByVal objSheet As Sheet, ByVal intCol As Integer, ByVal intRow As Integer)
        Dim objFirst As MouseEventArgs = P_fncMouse(objSheet, intCol, intRow, 1)
        P_subInvoke(objSheet, "OnMouseDown", objFirst)
        Dim objOnTop As Control = objSheet.GetChildAtPoint(objFirst.Location, GetChildAtPointSkip.Invisible)
        If objOnTop IsNot Nothing Then
            P_subInvoke(objOnTop, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0))
            Exit Sub
        End If
        P_subInvoke(objSheet, "OnMouseDown", P_fncMouse(objSheet, intCol, intRow, 2))
        P_subInvoke(objSheet, "OnMouseDoubleClick", P_fncMouse(objSheet, intCol, intRow, 2))
    End Sub

    ''' <summary>A folder of its own for the Excel output, set in the key table.</summary>
    Friend Function OutputFolder() As String
        Dim strFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "QuaneNoOut_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strFolder)
        TestDb.Exec("INSERT INTO BMT015 (KEY_CD, KEY_VALUE) VALUES ('SYSTEM_FILE_OUT_PATH', @p0)", strFolder)
        Return strFolder
    End Function

    ''' <summary>The texts of the first sheet of an .xls file, row by row.</summary>
    Friend Function ReadXls(ByVal strPath As String) As List(Of String())
        Dim objRows As New List(Of String())
        Using objStream As New IO.FileStream(strPath, IO.FileMode.Open)
            Dim objSheet As NPOI.SS.UserModel.ISheet = New NPOI.HSSF.UserModel.HSSFWorkbook(objStream).GetSheetAt(0)
            For r As Integer = 0 To objSheet.LastRowNum
                Dim objRow As NPOI.SS.UserModel.IRow = objSheet.GetRow(r)
                objRows.Add(If(objRow Is Nothing, New String() {}, objRow.Cells.Select(Function(c) c.StringCellValue).ToArray))
            Next
        End Using
        Return objRows
    End Function

End Module
