' Keeps the form's control state between runs as a two-column Name/Value DataTable. The table is
' serialized to XML in My.Settings.LastInterface, with a UTF-8 copy in the file at
' globStrSettingsBackupFnP. SaveSettings walks SettingsControls and writes one row per control,
' plus one row per item for tagged combo boxes. ApplyControlValues reads that XML back and sets
' each control of the given list from the row with the same name. Menu and tree check states are
' flattened into separator-delimited strings. The remaining handlers enable or disable the source
' and link panels as the option radio buttons change.
Imports System.IO
Imports System.Text
Imports App.Instances

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Vars"

#End Region

#Region "Functions Subs"

	''' <summary>
	''' Settings from a previous version are migrated first, then the backup file fills an empty
	''' LastInterface. With nothing saved, defaults are taken from Ini and the method returns early.
	''' Each control takes the first row whose Name equals its own, because of the Exit For. Any
	''' exception ends the restore part-way and is shown by ShowErrorMessage.
	''' </summary>
	Private Sub ApplyControlValues(ByVal e As List(Of Control))
		Try
			Dim msg As String = StringResolver.GetString(92589)
			Dim upgradeRequired As Boolean = My.Settings.UpgradeRequired
			Debug.WriteLine(msg & CStr(upgradeRequired))
			' Upgrade copies values from the previous version's settings. The flag is then cleared
			' and saved so this runs only once after a new version is installed.
			If My.Settings.UpgradeRequired Then
				My.Settings.Upgrade()
				My.Settings.Reload()
				My.Settings.UpgradeRequired = False
				My.Settings.Save()
			End If
			' An empty store is refilled from the backup that SaveSettings writes. A read failure
			' is swallowed, which leaves the value empty so the defaults path below runs.
			If My.Settings.LastInterface = "" Then
				If File.Exists(globStrSettingsBackupFnP) Then
					Debug.WriteLine("Clone last interface...")
					Try
						My.Settings.LastInterface = My.Computer.FileSystem.ReadAllText(globStrSettingsBackupFnP, Encoding.UTF8)
					Catch ex As Exception
					End Try
				End If
			End If
			' With no saved interface, none of the controls in e are touched.
			If My.Settings.LastInterface = "" Then
				Debug.WriteLine("Load settings for other dialogs...")
				chkWebsiteSettings.Checked = IntConstants.GetValue(38612) <> 0
				chkTwitterSettings.Checked = IntConstants.GetValue(38616) <> 0
				LoadSchedulerSettings()
				' The recognised prefix is stripped from the server URL and turned into a
				' selection in cboProtocol.
				If LCase(Ini.SERVER_URL).StartsWith(StringResolver.GetString(92862)) Then
					' Mid is 1-based, so starting at Len + 1 keeps everything after the prefix.
					' For a 7-character prefix on a 20-character URL, the last 13 characters
					' remain. Ini.SERVER_URL itself is overwritten with the shortened text.
					Ini.SERVER_URL = Mid(Ini.SERVER_URL, Len(StringResolver.GetString(92862)) + 1)
					cboProtocol.SelectedIndex = IntConstants.GetValue(38620)
					txtServerAddress.Text = Ini.SERVER_URL
				ElseIf LCase(Ini.SERVER_URL).StartsWith(StringResolver.GetString(92879)) Then
					Ini.SERVER_URL = Mid(Ini.SERVER_URL, Len(StringResolver.GetString(92879)) + 1)
					cboProtocol.SelectedIndex = IntConstants.GetValue(38624)
					txtServerAddress.Text = Ini.SERVER_URL
				End If
				' A non-numeric value leaves the text box as designed.
				If IsNumeric(Ini.AUDIO_SYNC_ADJUSTMENT) Then
					tbAudioSyncAdjustment.Text = Ini.AUDIO_SYNC_ADJUSTMENT
				End If
				' CreateDirectory does nothing when the folder already exists.
				If Ini.WORKING_FOLDER <> "" Then
					Directory.CreateDirectory(Ini.WORKING_FOLDER)
				End If
				Return
			End If

			' ReadXml infers the schema from what SaveSettings wrote, giving one table with Name
			' and Value columns.
			Dim ds As New DataSet()
			Dim settingsXml As String = My.Settings.LastInterface
			ds.ReadXml(New StringReader(settingsXml))
			If ds.Tables.Count = 0 Then
				Return
			End If
			Dim dt As DataTable = ds.Tables(0)
			Dim clearedComboBoxes As New List(Of Control)
			Dim checkedNodeIndices As New List(Of Integer)

			For Each ctrl As Control In e
				For Each dr As DataRow In dt.Rows
					If dr("Name") = ctrl.Name Then
						' A missing Value comes back as DBNull, and CStr on DBNull throws. It is
						' replaced with an empty string before any comparison.
						If dr("Value") Is DBNull.Value Then
							dr("Value") = String.Empty
						End If
						If TypeOf ctrl Is RadioButton Then
							DirectCast(ctrl, RadioButton).Checked = (dr("Value") = StringResolver.GetString(13151))
						ElseIf TypeOf ctrl Is CheckBox Then
							DirectCast(ctrl, CheckBox).Checked = (dr("Value") = StringResolver.GetString(13151))
						ElseIf TypeOf ctrl Is TextBox Then
							' Password boxes hold values that SaveSettings passed through
							' funcEncrypt2. They are turned back with funcDecrypt2 here.
							If DirectCast(ctrl, TextBox).UseSystemPasswordChar Then
								DirectCast(ctrl, TextBox).Text = funcDecrypt2(CStr(dr("Value")), IntConstants.GetValue(38656))
							Else
								DirectCast(ctrl, TextBox).Text = CStr(dr("Value"))
								' A saved address may carry a protocol prefix. The prefix becomes
								' the cboProtocol selection and is removed from the box; Replace
								' removes every occurrence of that text, not only the leading one.
								If ctrl.Name = txtServerAddress.Name Then
									If CStr(dr("Value")).StartsWith(StringResolver.GetString(92862)) Then
										cboProtocol.SelectedIndex = IntConstants.GetValue(38664)
										txtServerAddress.Text = Replace(txtServerAddress.Text, StringResolver.GetString(92862), "")
									ElseIf CStr(dr("Value")).StartsWith(StringResolver.GetString(92879)) Then
										cboProtocol.SelectedIndex = IntConstants.GetValue(38668)
										txtServerAddress.Text = Replace(txtServerAddress.Text, StringResolver.GetString(92879), "")
									End If
								End If
							End If
						ElseIf TypeOf ctrl Is ComboBox Then
							Dim cbo As ComboBox = DirectCast(ctrl, ComboBox)
							' Tagged combo boxes are rebuilt from their item rows, named combo
							' name plus separator plus index. Each value splits into five parts:
							' text, value, description, id and a selected flag. The designer's
							' items are cleared only on the first valid row, so they stay if no
							' valid row exists.
							If cbo.Tag = StringResolver.GetString(24374) Then
								' restore the whole item list of this combobox
								For Each itemRow As DataRow In dt.Rows
									If CStr(itemRow("Name") & "").StartsWith(cbo.Name & StringResolver.GetString(92928)) Then
										Dim itemParts As String() = Split(CStr(itemRow("Value")), StringResolver.GetString(92939))
										' A row with any other number of parts is skipped, after
										' breaking into an attached debugger.
										If itemParts.Length <> 5 Then
											If Debugger.IsAttached Then
												Debugger.Break()
											End If
										Else
											If Not clearedComboBoxes.Contains(ctrl) Then
												DirectCast(ctrl, ComboBox).Items.Clear()
												clearedComboBoxes.Add(ctrl)
											End If
											DirectCast(ctrl, ComboBox).Items.Add(New ComboboxItem(itemParts(0), itemParts(1), itemParts(2), itemParts(3)))
											If itemParts(4) = StringResolver.GetString(13151) Then
												DirectCast(ctrl, ComboBox).SelectedIndex = DirectCast(ctrl, ComboBox).Items.Count - 1
											End If
										End If
									End If
								Next
							Else
								' Other combo boxes store text and value joined by a separator. An
								' empty or malformed value does not give two parts and leaves the
								' selection unchanged.
								Dim selectedParts As String() = Split(CStr(dr("Value")), StringResolver.GetString(92946))
								If selectedParts.Length = 2 Then
									subSelectComboboxItemByTextAndValue(cbo, selectedParts(0), selectedParts(1))
								End If
							End If
							' The handler is attached after the items and selection are set, so
							' the restore itself does not raise it.
							AddHandler cbo.SelectedIndexChanged, AddressOf OnComboBoxSelectionChanged
						ElseIf TypeOf ctrl Is TrackBar Then
							' CInt fails on an empty value, and TrackBar.Value rejects numbers
							' outside Minimum..Maximum. Either exception ends the whole restore
							' through the outer Catch.
							DirectCast(ctrl, TrackBar).Value = CInt(dr("Value"))
						ElseIf TypeOf ctrl Is MenuStrip Then
							ApplyMenuCheckState(DirectCast(ctrl, MenuStrip), CStr(dr("Value")))
						ElseIf TypeOf ctrl Is TreeView Then
							' Numbers from every TreeView row are gathered here and applied once
							' after the loop.
							Dim strCheckedValues As String = CStr(dr("Value") & "")
							Dim values As String() = strCheckedValues.Split(ChrW(IntConstants.GetValue(38736)))
							For Each s As String In values
								If IsNumeric(s) Then
									checkedNodeIndices.Add(CInt(s))
								End If
							Next
						End If
						Exit For
					End If
				Next
			Next

			' The menu strip's check state has already been restored by the loop at this point.
			' The indices are applied to TreeView1 only when mnuSyncReliveList is checked.
			If checkedNodeIndices.Count > 0 Then
				If mnuSyncReliveList.Checked Then
					SyncTwoLists(TreeView1, Nothing, checkedNodeIndices)
				End If
			End If
			SetBitrateCheckBoxes()
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Controls without a name, or carrying the skip tag, are left out. When saveAllItems is False,
	''' items of cboLivestream1 and cboLivestream2 whose Id is numeric are not saved.
	''' </summary>
	Private Sub SaveSettings(Optional ByVal saveAllItems As Boolean = False)
		Try
			Dim dt As DataTable = CreateSettingsTable()
			For Each ctrl As Control In SettingsControls
				If ctrl.Name <> "" Then
					If ctrl.Tag <> StringResolver.GetString(53053) Then
						Dim addRow As Boolean = False
						Dim dr As DataRow = dt.NewRow()
						dr("Name") = ctrl.Name
						If TypeOf ctrl Is RadioButton Then
							addRow = True
							dr("Value") = If(DirectCast(ctrl, RadioButton).Checked, StringResolver.GetString(13151), StringResolver.GetString(7705))
						ElseIf TypeOf ctrl Is CheckBox Then
							addRow = True
							dr("Value") = If(DirectCast(ctrl, CheckBox).Checked, StringResolver.GetString(13151), StringResolver.GetString(7705))
						ElseIf TypeOf ctrl Is TextBox Then
							addRow = True
							If DirectCast(ctrl, TextBox).UseSystemPasswordChar Then
								' save encrypted information
								dr("Value") = funcEncrypt2(DirectCast(ctrl, TextBox).Text, IntConstants.GetValue(38776))
							Else
								dr("Value") = DirectCast(ctrl, TextBox).Text
							End If
						ElseIf TypeOf ctrl Is ComboBox Then
							addRow = True
							' If the selection is not a ComboboxItem, the row is still added with
							' no Value. ApplyControlValues then reads it as empty.
							If TypeOf TryCast(ctrl, ComboBox).SelectedItem Is ComboboxItem Then
								dr("Value") = TryCast(ctrl, ComboBox).Text & StringResolver.GetString(92946) & CStr(funcGetComboboxSelectedValue(TryCast(ctrl, ComboBox), ""))
							End If
						ElseIf TypeOf ctrl Is TrackBar Then
							addRow = True
							dr("Value") = DirectCast(ctrl, TrackBar).Value
						ElseIf TypeOf ctrl Is MenuStrip Then
							addRow = True
							' The string starts with the separator and each tag is followed by
							' one. With S as the separator and tags a and b checked, it becomes S
							' a S b S, so ApplyMenuCheckState can look for S + tag + S.
							Dim menuState As String = StringResolver.GetString(7719)
							CollectMenuCheckState(DirectCast(ctrl, MenuStrip), menuState)
							dr("Value") = menuState
						ElseIf TypeOf ctrl Is TreeView Then
							addRow = True
							' Only checked nodes with numeric names are recorded, in the same
							' separator-enclosed form.
							Dim nodeState As String = StringResolver.GetString(7719)
							Dim checkedNodes As New List(Of TreeNode)
							CollectCheckedNodes(DirectCast(ctrl, TreeView), checkedNodes, Nothing)
							For Each node As TreeNode In checkedNodes
								If IsNumeric(node.Name) Then
									nodeState = nodeState & node.Name & StringResolver.GetString(7719)
								End If
							Next
							dr("Value") = nodeState
						End If
						' create a new row for this setting
						If addRow Then
							dt.Rows.Add(dr)
						End If
						' The index in the row name is the item's list position, so skipped items
						' leave gaps. ApplyControlValues matches by prefix and adds items in row
						' order, so gaps do not matter.
						If ctrl.Tag = StringResolver.GetString(24374) Then
							' save the whole item list of this combobox
							For index As Integer = 0 To TryCast(ctrl, ComboBox).Items.Count - 1
								Dim item As ComboboxItem = DirectCast(TryCast(ctrl, ComboBox).Items(index), ComboboxItem)
								If Not saveAllItems Then
									If ctrl Is cboLivestream1 OrElse ctrl Is cboLivestream2 Then
										If IsNumeric(item.Id) Then
											Continue For
										End If
									End If
								End If
								Dim itemRow As DataRow = dt.NewRow()
								itemRow("Name") = ctrl.Name & StringResolver.GetString(92928) & CStr(index)
								' The fifth part marks the selected item; ApplyControlValues
								' selects it after adding it.
								itemRow("Value") = item.Text & StringResolver.GetString(92939) & item.Value & StringResolver.GetString(92939) & item.Description & StringResolver.GetString(92939) & item.Id & StringResolver.GetString(92939) & If(DirectCast(ctrl, ComboBox).SelectedIndex = index, StringResolver.GetString(13151), StringResolver.GetString(7705))
								dt.Rows.Add(itemRow)
							Next
						End If
					End If
				End If
			Next

			Dim writer As New StringWriter()
			dt.WriteXml(writer)
			' The settings store is written first. The backup file only mirrors it, so failures
			' deleting or rewriting the backup are ignored.
			My.Settings.LastInterface = writer.ToString()
			My.Settings.Save()
			If File.Exists(globStrSettingsBackupFnP) Then
				Try
					File.Delete(globStrSettingsBackupFnP)
				Catch ex As Exception
				End Try
			End If
			Try
				My.Computer.FileSystem.WriteAllText(globStrSettingsBackupFnP, writer.ToString(), False, Encoding.UTF8)
			Catch ex As Exception
			End Try
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' DataTable.WriteXml needs a table name, and both columns are strings, so numbers such as the
	''' trackbar value are stored as text.
	''' </summary>
	Private Function CreateSettingsTable() As DataTable
		Dim dt As DataTable = New DataTable()
		dt.TableName = "Table"
		Dim col As DataColumn = New DataColumn()
		col.ColumnName = "Name"
		col.DataType = GetType(String)
		dt.Columns.Add(col)
		col = New DataColumn()
		col.ColumnName = "Value"
		col.DataType = GetType(String)
		dt.Columns.Add(col)
		Return dt
	End Function

	''' <summary>
	''' Walks the menu recursively. Only CheckOnClick items are changed, and each is checked when
	''' its tag, compared case-insensitively, appears enclosed by separators in state. Checkable
	''' items without a tag are unchecked. An empty state leaves the whole menu as it is.
	''' </summary>
	Private Sub ApplyMenuCheckState(ByVal menuItem As Object, ByVal state As String)
		Try
			If state = "" Then
				Return
			End If

			If TypeOf menuItem Is ToolStripMenuItem Then
				Dim item As ToolStripMenuItem = DirectCast(menuItem, ToolStripMenuItem)
				If item.CheckOnClick Then
					If CStr(item.Tag & "") <> "" AndAlso LCase(state).Contains(StringResolver.GetString(7719) & LCase(item.Tag) & StringResolver.GetString(7719)) Then
						item.Checked = True
					Else
						item.Checked = False
					End If
				End If
			End If
			' Items and DropDownItems are reached late-bound through Object. Only
			' ToolStripMenuItem children are descended into, so separators and other item types
			' are passed over.
			For Each child As Object In If(TypeOf menuItem Is MenuStrip, menuItem.Items, menuItem.DropDownItems)
				If TypeOf child Is ToolStripMenuItem Then
					ApplyMenuCheckState(child, state)
				End If
			Next
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' state is ByRef, so every recursive call appends to the one string begun by SaveSettings.
	''' Each checked CheckOnClick item adds its tag and a separator.
	''' </summary>
	Private Sub CollectMenuCheckState(ByVal menuItem As Object, ByRef state As String)
		Try
			If TypeOf menuItem Is ToolStripMenuItem Then
				Dim item As ToolStripMenuItem = DirectCast(menuItem, ToolStripMenuItem)
				If item.CheckOnClick Then
					If item.Checked Then
						state = state & item.Tag & StringResolver.GetString(7719)
					End If
				End If
			End If
			For Each child As Object In If(TypeOf menuItem Is MenuStrip, menuItem.Items, menuItem.DropDownItems)
				If TypeOf child Is ToolStripMenuItem Then
					CollectMenuCheckState(child, state)
				End If
			Next
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnComboBoxSelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' The dropdown state is set from a constant's flag each time the selection changes.
			DirectCast(sender, ComboBox).DroppedDown = IntConstants.GetValue(38852) <> 0
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnFirstOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' Each option handler passes its own radio button with two flags: whether a second
			' source and a second link are offered. SetOptionControls returns at once when that
			' button is not checked.
			SetOptionControls(rbOption1, IntConstants.GetValue(38856) <> 0, IntConstants.GetValue(38860) <> 0)
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnSecondOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			SetOptionControls(rbOption2, IntConstants.GetValue(38864) <> 0, IntConstants.GetValue(38868) <> 0)
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnThirdOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			SetOptionControls(rbOption3, IntConstants.GetValue(38872) <> 0, IntConstants.GetValue(38876) <> 0)
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnFourthOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			SetOptionControls(rbOption4, IntConstants.GetValue(38880) <> 0, IntConstants.GetValue(38884) <> 0)
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnFifthOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			SetOptionControls(rbOption5, IntConstants.GetValue(38888) <> 0, IntConstants.GetValue(38892) <> 0)
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnSixthOptionChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			SetOptionControls(rbOption6, IntConstants.GetValue(38896) <> 0, IntConstants.GetValue(38900) <> 0)
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnDualSourceChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' Both panels for the second source follow rbDualSource.
			pnlSourceInput2.Enabled = rbDualSource.Checked
			pnlSourceOutput2.Enabled = rbDualSource.Checked
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnSingleSourceChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' The single-source panel follows its own radio button, independent of the dual
			' panels.
			pnlSingleSource.Enabled = rbSingleSource.Checked
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnDualLinkChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' Both second-link panels follow rbDualLink.
			pnlLink2Input.Enabled = rbDualLink.Checked
			pnlLink2Output.Enabled = rbDualLink.Checked
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	Private Sub OnSingleLinkChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			pnlSingleLink.Enabled = rbSingleLink.Checked
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

	''' <summary>
	''' Opens the region picker for the source whose link was clicked (an open one is brought forward
	''' by OnSelectRegionChanged); closed with OK, its rectangle goes into that source's region box,
	''' which the settings keep. Cancel leaves the box as it was.
	''' </summary>
	Private Sub OpenSelectRegion(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
		Try
			' Only one picker is open at a time.
			If isFormOpen(globFrmSelectRegion) Then Exit Sub
			' Any sender other than the second source's link targets the first source's box.
			Dim txtRegion As TextBox = If(sender Is ll_VideoSource2_Screen_SelectRegion, txt_VideoSource2_Screen_SelectedRegion, txt_VideoSource1_Screen_SelectedRegion)
			Dim frmRegion As New frmSelectRegion()
			' The lambda captures txtRegion, so the result goes to the box chosen when the picker
			' was opened.
			AddHandler frmRegion.FormClosed, Sub()
												 If frmRegion.globBoolRegionSelectedOK Then txtRegion.Text = frmRegion.globRectResult.ToString()
											 End Sub
			' Kept so the isFormOpen check above finds it next time.
			globFrmSelectRegion = frmRegion
			frmRegion.Show()
		Catch ex As Exception
			ShowErrorMessage(ex, "")
		End Try
	End Sub

#End Region

#Region "Settings helpers"

	''' <summary>
	''' The controls whose values SaveSettings keeps and ApplyControlValues restores.
	''' </summary>
	Friend ReadOnly Property SettingsControls As List(Of Control)
		Get
			Return MyControls
		End Get
	End Property

	''' <summary>
	''' When rb is checked, a second source and a second link are offered or not, and the single
	''' choice is taken where the dual one is not offered.
	''' </summary>
	Private Sub SetOptionControls(ByVal rb As RadioButton, ByVal blnDualSource As Boolean, ByVal blnDualLink As Boolean)
		If Not rb.Checked Then Exit Sub
		rbDualSource.Enabled = blnDualSource
		' Checking the single radio button unchecks the dual one in the same group, so a disabled
		' dual choice is never left selected.
		If Not blnDualSource Then rbSingleSource.Checked = True
		rbDualLink.Enabled = blnDualLink
		If Not blnDualLink Then rbSingleLink.Checked = True
	End Sub

	''' <summary>
	''' Without saved settings the planner starts on today's date.
	''' </summary>
	Private Sub LoadSchedulerSettings()
		monMainCalendar.SetDate(Date.Today)
		UpdatePendingRows()
	End Sub

	''' <summary>
	''' The second bitrate applies only with a second source.
	''' </summary>
	Private Sub SetBitrateCheckBoxes()
		cboBitrate2.Enabled = rbDualSource.Checked
	End Sub

	Private Sub CollectCheckedNodes(ByVal tv As TreeView, ByVal lstNodes As List(Of TreeNode), ByVal nodes As TreeNodeCollection)
		' Depth-first: a parent node is added before its children. Passing Nothing for nodes
		' starts at the tree's root nodes.
		For Each node As TreeNode In If(nodes, tv.Nodes)
			If node.Checked Then lstNodes.Add(node)
			CollectCheckedNodes(tv, lstNodes, node.Nodes)
		Next
	End Sub

	''' <summary>
	''' Checks the nodes of tv whose names are in lstNames, and unchecks the others.
	''' </summary>
	Private Sub SyncTwoLists(ByVal tv As TreeView, ByVal nodes As TreeNodeCollection, ByVal lstNames As List(Of Integer))
		For Each node As TreeNode In If(nodes, tv.Nodes)
			' Nodes with non-numeric names are always unchecked. CInt runs only after IsNumeric
			' passes.
			node.Checked = IsNumeric(node.Name) AndAlso lstNames.Contains(CInt(node.Name))
			SyncTwoLists(tv, node.Nodes, lstNames)
		Next
	End Sub

#End Region

End Class
