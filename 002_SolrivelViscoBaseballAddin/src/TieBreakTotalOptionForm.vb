''' <summary>
''' ベースボールにおいてタイブレークの記録を集計するか否かを選択するためのフォームクラスです。
''' </summary>
Friend Class TieBreakTotalOptionForm

  Public Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' タイブレークの記録を集計から外すならtrue、含めるならfalse
  ''' </summary>
  Public Property ExcludeTieBreakToTotal() As Boolean
    Get
      ' Only rabExclude is read, so any other button state reports false.
      Return rabExclude.Checked
    End Get
    Set(ByVal Value As Boolean)
      If Value = True Then
        rabExclude.Checked = True
      Else
        ' False is stored by checking rabInclude, not by clearing rabExclude.
        rabInclude.Checked = True
      End If
    End Set
  End Property

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Setting OK closes a modal dialog, and ShowDialog returns OK to the caller.
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub
End Class
