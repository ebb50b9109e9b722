''' <summary>
''' 画面の基底フォーム：入力コントロールの変更を P_blnChangeFlg に記録する。
''' </summary>
Public Class frmBase
    Inherits System.Windows.Forms.Form

    ''' <summary>画面変更フラグ（True:未保存の変更あり）</summary>
    Protected P_blnChangeFlg As Boolean

    ''' <summary>画面タイトルを設定する</summary>
    Protected Function P_fncSetMeText(ByVal strText As String) As Boolean
        ' Always returns True. The title set here is also what frmBaseMaster uses as its Excel
        ' output name.
        Me.Text = strText
        Return True
    End Function

    ''' <summary>
    ''' 入力コントロールの変更イベント(共通)。読込み後に画面の入力コントロールへ結び付ける。
    ''' </summary>
    Protected Overridable Sub TextChanged_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' P_subAddChangeHandler attaches this after load, and any change routed here marks the
        ' screen as having unsaved edits. Derived forms may override it to ignore some senders.
        P_blnChangeFlg = True
    End Sub

    ''' <summary>
    ''' 閉じる時の検証（Mono の Form は閉じる時にここで全ての子コントロールを検証する）。
    ''' .NET Framework と同じくアクティブなコントロールだけを検証する。
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        ' If no control has focus, or the focused control opts out of validation, closing is
        ' allowed.
        If ActiveControl Is Nothing OrElse Not ActiveControl.CausesValidation Then Return True
        Dim e As New System.ComponentModel.CancelEventArgs
        ' OnValidating is protected, so it is called through reflection. A Validating handler that
        ' sets Cancel makes this return False.
        GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ActiveControl, New Object() {e})
        Return Not e.Cancel
    End Function

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' This runs after the base has raised Load, so values that Load handlers fill in do not
        ' set the change flag.
        P_subAddChangeHandler(Me)
    End Sub

    Private Sub P_subAddChangeHandler(ByVal objParent As Control)
        For Each objControl As Control In objParent.Controls
            If TypeOf objControl Is TextBoxBase OrElse TypeOf objControl Is ComboBox Then
                AddHandler objControl.TextChanged, AddressOf TextChanged_ValueChanged
            ElseIf TypeOf objControl Is CheckBox Then
                AddHandler CType(objControl, CheckBox).CheckedChanged, AddressOf TextChanged_ValueChanged
            ElseIf TypeOf objControl Is RadioButton Then
                AddHandler CType(objControl, RadioButton).CheckedChanged, AddressOf TextChanged_ValueChanged
            ElseIf Not TypeOf objControl Is GrapeCity.Win.ElTabelle.Sheet Then
                P_subAddChangeHandler(objControl)
            End If
        Next
    End Sub

End Class
