''' <summary>
''' Builds a checkbox for each row of Form1.ImageFormats and pre-checks the rows whose label already
''' appears in Form1.filtr. LockSingleChecked runs after the boxes are built and again on each
''' toggle, so the last checked box can't be cleared. On OK the checked labels are joined into the
''' filter string and passed to Form1._filtr.
''' </summary>
Public Class FilterDialog
	Inherits Form

	''' <summary>
	''' One checkbox per ImageFormats row, labelled from column 2, checked when Form1.filtr contains
	''' "файлы" plus that label.
	''' </summary>
	Private Sub Filter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = Application.ProductName
		'Translater
		Me.grbFilter.Text = ResourceTable.Messages(2152) & "галереи"
		Dim i As Integer = 0
		Dim filt As CheckBox
		Dim lastTop As Short
		For i = 0 To My.Forms.Form1.ImageFormats.GetUpperBound(0)
			filt = New CheckBox
			filt.Text = My.Forms.Form1.ImageFormats(i, 2)
			' Stacks the boxes by index: with a height of 24, row 2 sits at 2*24+20 = 68.
			filt.Top = i * filt.Height + 20
			filt.Left = 10
			If My.Forms.Form1.filtr.IndexOf("файлы" + My.Forms.Form1.ImageFormats(i, 2)) <> -1 Then
				filt.Checked = True
			End If
			AddHandler filt.CheckedChanged, AddressOf LockSingleChecked
			lastTop = filt.Top
			Me.grbFilter.Controls.Add(filt)
		Next
		' A single checked format is locked from the start, as a click would lock it.
		LockSingleChecked(Nothing, Nothing)

		' Sizes the group and the form from the last box's Top.
		Me.grbFilter.Height = lastTop + 30
		Me.Height = lastTop + Me.grbFilter.Height + 15

		Me.btnOk.Text = ResourceTable.Messages(39)

		Me.btnOk.Left = Me.ClientSize.Width / 2 - Me.btnOk.Width / 2
	End Sub

	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		Dim str As String = String.Empty
		Dim n As Short = 0
		Dim filt As CheckBox
		' Every control in grbFilter must be a CheckBox, or the For Each cast fails.
		For Each filt In Me.grbFilter.Controls
			If filt.Checked = True Then
				If n > 0 Then str &= "|"
				str &= "файлы" + filt.Text.ToLower
				n += 1
			End If
		Next
		' All formats checked uses Form1.filtr_vse instead of the list.
		If n = Me.grbFilter.Controls.Count Then
			str = My.Forms.Form1.filtr_vse
		End If
		My.Forms.Form1._filtr(str)
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub
	Private Sub LockSingleChecked(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim uncheckedCount As Short = 0
		Dim filt As CheckBox, ff As CheckBox, f As CheckBox

		For Each filt In grbFilter.Controls
			If filt.Checked = False Then
				uncheckedCount = uncheckedCount + 1
			End If
		Next
		' True only when exactly one box is checked. With none checked, uncheckedCount equals
		' Count and every box is enabled again.
		If uncheckedCount = grbFilter.Controls.Count - 1 Then
			For Each ff In grbFilter.Controls
				If ff.Checked = True Then
					ff.Enabled = False
				End If
			Next
		Else
			For Each f In grbFilter.Controls
				f.Enabled = True
			Next
		End If
	End Sub
End Class
