' Manages the preset editors for the form's two outputs. Quality presets store three combo
' selections and a checkbox flag as one separated Value string. Network device presets hold a
' name, an address Value and, optionally, an encrypted pair of text parts in Description. Each
' handler works on output 1's controls by default and switches to output 2's set when the sender
' is the output 2 control. Edits happen in the editor combos: RebuildComboSelections copies
' quality presets into cboVideoQuality1/2 when an editor closes, while network save and removal
' update both address lists directly by matching a composite name/Value/Description key. Every
' method catches any exception and passes it to subLogErr.
Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the selected quality preset into the editor fields of the output whose combo raised
    ''' the event. The packed Value written by ValidateAndAddEntry is read back into three combo
    ''' selections and a flag, and index 0 acts as the new-entry slot, which resets the fields to
    ''' defaults. RemoveSelectedEntry also calls this directly after a removal.
    ''' </summary>
    Private Sub OnSourceComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sourceCombo As ComboBox = CType(sender, ComboBox)

            ' Only a real selection is handled
            If TextComparer.AreEqual(sourceCombo.Text, StringResolver.GetString(596), IntConstants.GetValue(38904) <> 0) OrElse String.Compare(CStr(funcGetComboboxSelectedValue(sourceCombo, "")), StringResolver.GetString(92978), IntConstants.GetValue(38908) <> 0) = 0 Then
                Exit Sub
            End If

            ' Output 1's controls are the default and the block below swaps in output 2's set, so
            ' every later line works on one chosen set without further branching.
            Dim recordLink As LinkLabel = ll_VideoSource1_Quality_RemovePreset
            Dim deviceText As TextBox = txt_VideoSource1_Quality_PresetName
            Dim videoCombo As ComboBox = cb_VideoSource1_Preset_Framerate
            Dim audioCombo As ComboBox = cb_VideoSource1_Preset_Bitrate
            Dim waveOutCombo As ComboBox = cb_VideoSource1_Preset_OutputWidth
            Dim useOutputCheck As CheckBox = cb_VideoSource1_Preset_ConstantBitrate

            ' Second output
            If CType(sender, Control).Name.Contains(StringResolver.GetString(87859)) Then
                recordLink = ll_VideoSource2_Quality_RemovePreset
                deviceText = txt_VideoSource2_Quality_PresetName
                videoCombo = cb_VideoSource2_Preset_Framerate
                audioCombo = cb_VideoSource2_Preset_Bitrate
                waveOutCombo = cb_VideoSource2_Preset_OutputWidth
                useOutputCheck = cb_VideoSource2_Preset_ConstantBitrate
            End If

            ' The remove link follows the selection on every change and is enabled only when
            ' SelectedIndex exceeds the threshold value.
            recordLink.Enabled = sourceCombo.SelectedIndex > IntConstants.GetValue(38912)
            ' The flag checkbox is reset before either branch, so an entry whose Value lacks the
            ' flag field shows this reset state instead of the previous preset's.
            useOutputCheck.Checked = IntConstants.GetValue(38916) <> 0

            ' Index 0 is the new-entry slot: the name is cleared and the three combos return to
            ' fixed default values; ValidateAndAddEntry creates a real entry when saving from this
            ' slot.
            If sourceCombo.SelectedIndex = 0 Then
                deviceText.Text = ""
                subSelectComboboxItemByValue(videoCombo, StringResolver.GetString(92985))
                subSelectComboboxItemByValue(audioCombo, StringResolver.GetString(92992))
                subSelectComboboxItemByValue(waveOutCombo, StringResolver.GetString(92999))
            Else
                deviceText.Text = CStr(funcGetComboboxSelectedText(sourceCombo))

                ' Select the matching video input, audio input and audio output
                Dim videoLookup As Object = CallByName(funcGetComboboxSelectedValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                subSelectComboboxItemByValue(videoCombo, CStr(videoLookup(IntConstants.GetValue(38936))))
                Dim audioLookup As Object = CallByName(funcGetComboboxSelectedValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                subSelectComboboxItemByValue(audioCombo, CStr(audioLookup(IntConstants.GetValue(38956))))
                Dim waveOutLookup As Object = CallByName(funcGetComboboxSelectedValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                subSelectComboboxItemByValue(waveOutCombo, CStr(waveOutLookup(IntConstants.GetValue(38976))))

                ' Use output device flag
                Dim lineText As String = CStr(funcGetComboboxSelectedValue(sourceCombo, ""))
                ' The flag field is read only when the Value, split on this character, has more
                ' parts than the threshold; shorter Values skip it and the checkbox stays reset.
                If lineText.Split(ChrW(IntConstants.GetValue(38988))).Length > IntConstants.GetValue(38992) Then
                    Dim flagLookup As Object = CallByName(funcGetComboboxSelectedValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                    ' The box is checked only when that field matches the resolved string under
                    ' the comparer's case setting; any other text leaves it unchecked.
                    useOutputCheck.Checked = TextComparer.AreEqual(flagLookup(IntConstants.GetValue(39012)), StringResolver.GetString(13151), IntConstants.GetValue(39016) <> 0)
                End If
            End If
        Catch ex As Exception
            ' Any failure, for example a Value with too few fields for the indexing above, is
            ' logged and leaves the fields partly filled.
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Enables output 2's network remove link only when its address editor's SelectedIndex is above
    ''' the threshold; it ignores sender, so it serves any event wired to it.
    ''' </summary>
    Private Sub RefreshControlEnabledState(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ll_VideoSource2_Network_EditPresets_RemovePreset.Enabled = cb_VideoSource2_Network_EditPresets_AddressList.SelectedIndex > IntConstants.GetValue(39020)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a quality preset editor closes. It copies the editor's entries into both
    ''' cboVideoQuality combos, restores each combo's selection, hides the editor panel and
    ''' refreshes the streaming state. The output whose editor closed becomes firstTarget and takes
    ''' the editor's position, while the other output keeps its preset by Description.
    ''' </summary>
    Private Sub RebuildComboSelections(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sourceCombo As ComboBox = cb_VideoSource1_Quality_PresetEditor
            Dim firstTarget As ComboBox = cboVideoQuality1
            Dim secondTarget As ComboBox = cboVideoQuality2
            If sender Is btn_VideoSource2_Quality_AddPreset_Close Then
                sourceCombo = cb_VideoSource2_Quality_PresetEditor
                firstTarget = cboVideoQuality2
                secondTarget = cboVideoQuality1
            End If

            ' This is captured before the lists are cleared. Description holds the file-time stamp
            ' ValidateAndAddEntry gives new presets, so it still finds the other output's preset
            ' after a rename or an index shift.
            Dim selectedValue As String = CStr(SelectedItemReader.GetDescription(secondTarget))

            ' The index falls back in order: the editor's selection shifted by an offset, then
            ' firstTarget's current selection (still the old one, as Clear has not run yet), then
            ' the last editor item, then a fixed floor value.
            Dim startIndex As Integer = sourceCombo.SelectedIndex - IntConstants.GetValue(39024)
            If startIndex <= IntConstants.GetValue(39028) Then
                startIndex = firstTarget.SelectedIndex
            End If
            If startIndex < IntConstants.GetValue(39032) Then
                startIndex = sourceCombo.Items.Count - IntConstants.GetValue(39036)
            End If
            If startIndex < IntConstants.GetValue(39040) Then
                startIndex = IntConstants.GetValue(39044)
            End If

            ' Both targets are emptied and refilled, and each gets its own new ComboboxItem per
            ' entry that shares Text, Value and Description with the editor item but not the
            ' object.
            firstTarget.Items.Clear()
            secondTarget.Items.Clear()

            Dim item As ComboboxItem
            For index As Integer = IntConstants.GetValue(39052) To sourceCombo.Items.Count - IntConstants.GetValue(39048) Step IntConstants.GetValue(39056)
                item = TryCast(sourceCombo.Items(index), ComboboxItem)
                firstTarget.Items.Add(New ComboboxItem(item.Text, item.Value, item.Description, Nothing))
                secondTarget.Items.Add(New ComboboxItem(item.Text, item.Value, item.Description, Nothing))
            Next index

            ' Search the previous selection again
            Dim isFound As Boolean = IntConstants.GetValue(39060) <> 0
            ' Matching by Description lets secondTarget keep its preset even when its position
            ' changed; isFound stops the fallback index below from overwriting that choice.
            For Each entry As ComboboxItem In secondTarget.Items
                If TextComparer.AreEqual(entry.Description, selectedValue, IntConstants.GetValue(39064) <> 0) Then
                    isFound = IntConstants.GetValue(39068) <> 0
                    secondTarget.SelectedItem = entry
                    Exit For
                End If
            Next entry

            ' startIndex is clamped to the rebuilt list, so an index taken from the editor or the
            ' old list cannot run past the end of the refilled one.
            If startIndex > firstTarget.Items.Count - IntConstants.GetValue(39072) Then
                startIndex = firstTarget.Items.Count - IntConstants.GetValue(39076)
            End If

            ' Below the floor nothing is selected. Otherwise firstTarget always gets startIndex,
            ' and secondTarget gets it only when its old preset was not found.
            If startIndex >= IntConstants.GetValue(39080) Then
                If Not isFound Then
                    secondTarget.SelectedIndex = startIndex
                End If
                firstTarget.SelectedIndex = startIndex
            End If

            ' Only the panel of the editor that closed is hidden, chosen by the same sender test
            ' as above.
            If sender Is btn_VideoSource2_Quality_AddPreset_Close Then
                pnl_TPVideoQuality2_PresetEditor.Visible = IntConstants.GetValue(39084) <> 0
            Else
                pnl_TPVideoQuality1_PresetEditor.Visible = IntConstants.GetValue(39088) <> 0
            End If

            ' This is called last, after both selections are set, so whatever it reads from the
            ' form already reflects the rebuilt lists.
            RefreshStreamingState()
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the editor fields into the selected quality preset of the sender's output, creating a
    ''' new entry when the new-entry slot at index 0 is selected. It stops with a message on an
    ''' empty name or on a name already used by another entry.
    ''' </summary>
    Private Sub ValidateAndAddEntry(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim targetCombo As CustomComboBox = cb_VideoSource1_Quality_PresetEditor
            Dim entryName As String = txt_VideoSource1_Quality_PresetName.Text
            Dim videoValue As String = CStr(funcGetComboboxSelectedValue(cb_VideoSource1_Preset_Framerate, ""))
            Dim audioValue As String = CStr(funcGetComboboxSelectedValue(cb_VideoSource1_Preset_Bitrate, ""))
            Dim waveOutValue As String = CStr(funcGetComboboxSelectedValue(cb_VideoSource1_Preset_OutputWidth, ""))
            Dim useOutputCheck As CheckBox = cb_VideoSource1_Preset_ConstantBitrate
            If sender Is btn_VideoSource2_Quality_AddPreset_Save Then
                targetCombo = cb_VideoSource2_Quality_PresetEditor
                entryName = txt_VideoSource2_Quality_PresetName.Text
                videoValue = CStr(funcGetComboboxSelectedValue(cb_VideoSource2_Preset_Framerate, ""))
                audioValue = CStr(funcGetComboboxSelectedValue(cb_VideoSource2_Preset_Bitrate, ""))
                waveOutValue = CStr(funcGetComboboxSelectedValue(cb_VideoSource2_Preset_OutputWidth, ""))
                useOutputCheck = cb_VideoSource2_Preset_ConstantBitrate
            End If

            If String.Compare(entryName, "", IntConstants.GetValue(39092) <> 0) = 0 Then
                Dim nameAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93015), CType(IntConstants.GetValue(39096), MessageBoxButtons), CType(IntConstants.GetValue(39100), MessageBoxIcon), IntConstants.GetValue(39104) <> 0)
                Exit Sub
            End If

            ' Verify the name is unique
            For index As Integer = IntConstants.GetValue(39112) To targetCombo.Items.Count - IntConstants.GetValue(39108) Step IntConstants.GetValue(39132)
                Dim item As ComboboxItem = TryCast(targetCombo.Items(index), ComboboxItem)
                If index <> targetCombo.SelectedIndex Then
                    If String.Compare(Trim(item.Text).ToLower(), Trim(entryName).ToLower(), IntConstants.GetValue(39116) <> 0) = 0 Then
                        Dim duplicateAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93086), CType(IntConstants.GetValue(39120), MessageBoxButtons), CType(IntConstants.GetValue(39124), MessageBoxIcon), IntConstants.GetValue(39128) <> 0)
                        Exit Sub
                    End If
                End If
            Next index

            ' Saving from slot 0 appends a placeholder item with an empty Value and a Description
            ' set to the current time's file time, then selects it, so the lines below update that
            ' new item instead of slot 0.
            If targetCombo.SelectedIndex = 0 Then
                Dim createdAt As DateTime = DateTime.Now
                targetCombo.Items.Add(New ComboboxItem(StringResolver.GetString(93268), "", createdAt.ToFileTime(), Nothing))
                targetCombo.SelectedIndex = targetCombo.Items.Count - IntConstants.GetValue(39136)
            End If

            ' Update the selected entry
            CType(targetCombo.SelectedItem, ComboboxItem).Text = entryName
            Dim selectedEntry As ComboboxItem = CType(targetCombo.SelectedItem, ComboboxItem)
            ' Value packs the three selected values and the flag. For example, values a, b and c
            ' with the box checked give a, separator, b, separator, c, separator, 1; with the box
            ' unchecked the last field is 0. OnSourceComboChanged reads the fields back from this
            ' string.
            selectedEntry.Value = videoValue & StringResolver.GetString(58313) & audioValue & StringResolver.GetString(58313) & waveOutValue & StringResolver.GetString(58313) & If(useOutputCheck.Checked, "1", "0")
            ' The refresh comes after both Text and Value have changed, so the combo is refreshed
            ' once with the final item.
            ComboRefresher.Refresh(targetCombo)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected quality preset from the sender's editor after a confirmation. The
    ''' cboVideoQuality combos are not touched here; they pick up the change when
    ''' RebuildComboSelections next copies the editor list.
    ''' </summary>
    Private Sub RemoveSelectedEntry(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim targetCombo As ComboBox = cb_VideoSource1_Quality_PresetEditor
            Dim otherCombo As ComboBox = cboVideoQuality2
            ' outputNumber only feeds the conflict message text.
            Dim outputNumber As Integer = IntConstants.GetValue(39168)
            If sender Is ll_VideoSource2_Quality_RemovePreset Then
                targetCombo = cb_VideoSource2_Quality_PresetEditor
                otherCombo = cboVideoQuality1
                outputNumber = IntConstants.GetValue(39172)
            End If

            ' When the item count equals the guard value, a message is shown and nothing is
            ' removed.
            If targetCombo.Items.Count = IntConstants.GetValue(39176) Then
                Dim emptyAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(89920), CType(IntConstants.GetValue(39180), MessageBoxButtons), CType(IntConstants.GetValue(39184), MessageBoxIcon), IntConstants.GetValue(39188) <> 0)
                Exit Sub
            End If

            Dim targetValue As String = CStr(SelectedItemReader.GetDescription(targetCombo))
            Dim otherValue As String = CStr(SelectedItemReader.GetDescription(otherCombo))

            ' In dual-source mode, a preset still selected by the other output cannot be removed.
            ' The Description comparison works because RebuildComboSelections copies Description
            ' unchanged into the output combos.
            If rbDualSource.Checked Then
                If String.Compare(targetValue, otherValue, IntConstants.GetValue(39192) <> 0) = 0 Then
                    Dim conflictAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93275) & CStr(outputNumber) & StringResolver.GetString(93417) & CStr(outputNumber) & StringResolver.GetString(93528), CType(IntConstants.GetValue(39220), MessageBoxButtons), CType(IntConstants.GetValue(39224), MessageBoxIcon), IntConstants.GetValue(39228) <> 0)
                    Exit Sub
                End If
            End If

            ' The confirmation result is cast to Integer, and only the one accepted value
            ' proceeds; any other answer leaves the list intact.
            If CInt(ShowMessageBox(StringResolver.GetString(93559), CType(IntConstants.GetValue(39232), MessageBoxButtons), CType(IntConstants.GetValue(39236), MessageBoxIcon), IntConstants.GetValue(39240) <> 0)) <> IntConstants.GetValue(39244) Then
                Exit Sub
            End If

            ' Removes by item object, then selects a fixed index before the editor fields are
            ' reloaded.
            targetCombo.Items.Remove(targetCombo.SelectedItem)
            targetCombo.SelectedIndex = IntConstants.GetValue(39248)
            ' Only a user's choice raises SelectionChangeCommitted: the new-entry slot's fields are set here.
            OnSourceComboChanged(targetCombo, EventArgs.Empty)
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the address text for output outputIndex (0 for output 1, any other value for output
    ''' 2) from its network address list. When the entry has credentials, it inserts the decrypted
    ''' parts after a separator in the address. The result starts as an empty string, and a later
    ''' failure is logged and returns whatever was assigned last.
    ''' </summary>
    Private Function BuildDisplayText(ByVal outputIndex As Integer) As String
        BuildDisplayText = ""
        Try
            Dim valueText As String = ""
            If outputIndex = 0 Then
                BuildDisplayText = CStr(funcGetComboboxSelectedValue(cb_VideoSource1_Network_AddressList, ""))
                valueText = CStr(SelectedItemReader.GetDescription(cb_VideoSource1_Network_AddressList))
            Else
                BuildDisplayText = CStr(funcGetComboboxSelectedValue(cb_VideoSource2_Network_AddressList, ""))
                valueText = CStr(SelectedItemReader.GetDescription(cb_VideoSource2_Network_AddressList))
            End If

            ' An empty Description means no parts were saved, since SaveEntryChanges leaves it
            ' empty when the first part is empty, so the raw Value is returned.
            If String.Compare(valueText, "", IntConstants.GetValue(39252) <> 0) <> 0 Then
                ' Decrypts the string SaveEntryChanges produced with funcEncrypt2; an empty result
                ' also leaves the raw Value.
                valueText = funcDecrypt2(valueText, IntConstants.GetValue(39256))
                If String.Compare(valueText, "", IntConstants.GetValue(39260) <> 0) <> 0 Then
                    ' prefixText is one piece of the Value split on the separator that
                    ' SaveEntryChanges requires in every address, with that separator re-appended;
                    ' removing it from the Value leaves remainderText.
                    Dim prefixText As String = Split(BuildDisplayText, StringResolver.GetString(64740))(IntConstants.GetValue(39264)) & StringResolver.GetString(64740)
                    Dim remainderText As String = Replace(BuildDisplayText, prefixText, "")
                    ' The two decrypted parts are split on the same string SaveEntryChanges joined
                    ' them with before encrypting, then placed between prefixText and
                    ' remainderText with their own resolved separators.
                    BuildDisplayText = prefixText & Split(valueText, StringResolver.GetString(93614))(IntConstants.GetValue(39280)) & StringResolver.GetString(7708) & Split(valueText, StringResolver.GetString(93614))(IntConstants.GetValue(39292)) & StringResolver.GetString(15801) & remainderText
                End If
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' Reacts to a selection in either output's network address list. It shows the no-devices label
    ''' when the list has the guard item count and, once authenticated, fills the address box with
    ''' either a resolved prefix plus the numeric Id or the selected Value.
    ''' </summary>
    Private Sub ApplySelectionChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sourceCombo As ComboBox = TryCast(sender, ComboBox)
            Dim deviceLabel As Label = lbl_VideoSource1_Network_Device_NoDevicesPresent
            Dim displayText As TextBox = txt_VideoSource1_Network_SelectedDBIDorURL
            If sourceCombo Is cb_VideoSource2_Network_AddressList Then
                deviceLabel = lbl_VideoSource2_Network_Device_NoDevicesPresent
                displayText = txt_VideoSource2_Network_SelectedDBIDorURL
            End If

            ' The label is updated before the authentication check, so it stays current even when
            ' the rest is skipped.
            deviceLabel.Visible = (sourceCombo.Items.Count = IntConstants.GetValue(39304))

            ' Without globBoolAuthenticatedOK the address box keeps its old text; it is not
            ' cleared.
            If Not globBoolAuthenticatedOK Then
                Exit Sub
            End If

            displayText.Text = ""
            If sourceCombo.SelectedItem IsNot Nothing Then
                ' Numeric Ids are shown with a resolved prefix, and anything else falls back to
                ' the item's Value. With no selection the box stays empty after the clear above.
                If IsNumeric(SelectedItemReader.GetId(sourceCombo)) Then
                    displayText.Text = CStr(StringResolver.GetString(49620) & SelectedItemReader.GetId(sourceCombo))
                Else
                    displayText.Text = CStr(funcGetComboboxSelectedValue(sourceCombo, ""))
                End If
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the device editor fields into the selected network entry of the sender's output, or
    ''' into a new entry when slot 0 is selected, then mirrors the change into both outputs' address
    ''' lists.
    ''' </summary>
    Private Sub SaveEntryChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim targetCombo As CustomComboBox = cb_VideoSource1_Network_EditPresets_AddressList
            Dim entryName As String = txt_VideoSource1_Network_EditPresets_DeviceName.Text
            Dim entryText As String = txt_VideoSource1_Network_EditPresets_DeviceURL.Text
            Dim firstPart As String = txt_VideoSource1_Network_EditPresets_DeviceUsername.Text
            Dim secondPart As String = txt_VideoSource1_Network_EditPresets_DevicePassword.Text
            If sender Is btn_VideoSource2_Network_EditPresets_Device_SaveDevice Then
                targetCombo = cb_VideoSource2_Network_EditPresets_AddressList
                entryName = txt_VideoSource2_Network_EditPresets_DeviceName.Text
                entryText = txt_VideoSource2_Network_EditPresets_DeviceURL.Text
                firstPart = txt_VideoSource2_Network_EditPresets_DeviceUsername.Text
                secondPart = txt_VideoSource2_Network_EditPresets_DevicePassword.Text
            End If
            ' The old name, Value and Description are read before any edit. Together they form the
            ' key used below to find the same entry in the address lists, which would no longer
            ' match once the editor item is overwritten.
            Dim previousName As String = CStr(funcGetComboboxSelectedText(targetCombo))
            Dim previousText As String = CStr(funcGetComboboxSelectedValue(targetCombo, ""))
            Dim previousValue As String = CStr(SelectedItemReader.GetDescription(targetCombo))

            If String.Compare(entryName, "", IntConstants.GetValue(39308) <> 0) = 0 Then
                Dim nameAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93621), CType(IntConstants.GetValue(39312), MessageBoxButtons), CType(IntConstants.GetValue(39316), MessageBoxIcon), IntConstants.GetValue(39320) <> 0)
                Exit Sub
            End If

            ' The address must contain the separator that BuildDisplayText later splits on to
            ' insert the decrypted parts.
            If Not entryText.Contains(StringResolver.GetString(64740)) Then
                Dim textAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93708), CType(IntConstants.GetValue(39324), MessageBoxButtons), CType(IntConstants.GetValue(39328), MessageBoxIcon), IntConstants.GetValue(39332) <> 0)
                Exit Sub
            End If

            ' Both parts are given or neither
            If String.Compare(firstPart, "", IntConstants.GetValue(39336) <> 0) = IntConstants.GetValue(39340) Xor String.Compare(secondPart, "", IntConstants.GetValue(39344) <> 0) = IntConstants.GetValue(39348) Then
                Dim partsAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93956), CType(IntConstants.GetValue(39352), MessageBoxButtons), CType(IntConstants.GetValue(39356), MessageBoxIcon), IntConstants.GetValue(39360) <> 0)
                Exit Sub
            End If

            Dim entryValue As String
            Dim isNew As Boolean

            ' Verify the name is unique
            For index As Integer = IntConstants.GetValue(39368) To targetCombo.Items.Count - IntConstants.GetValue(39364) Step IntConstants.GetValue(39388)
                If index <> targetCombo.SelectedIndex Then
                    If String.Compare(Trim(CStr(CType(targetCombo.Items(index), ComboboxItem).Text)).ToLower(), Trim(entryName).ToLower(), IntConstants.GetValue(39372) <> 0) = 0 Then
                        Dim duplicateAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93086), CType(IntConstants.GetValue(39376), MessageBoxButtons), CType(IntConstants.GetValue(39380), MessageBoxIcon), IntConstants.GetValue(39384) <> 0)
                        Exit Sub
                    End If
                End If
            Next index

            entryValue = ""
            ' The parts are encrypted only when the first one is filled in, joined with the
            ' separator BuildDisplayText splits on after decrypting; otherwise Description stays
            ' empty.
            If String.Compare(firstPart, "", IntConstants.GetValue(39392) <> 0) <> 0 Then
                entryValue = funcEncrypt2(firstPart & StringResolver.GetString(93614) & secondPart, IntConstants.GetValue(39396))
            End If

            isNew = IntConstants.GetValue(39400) <> 0
            ' Slot 0 appends a placeholder entry with an empty Value and Description and selects
            ' it. isNew then sends the lists below to an add instead of a key search.
            If targetCombo.SelectedIndex = 0 Then
                isNew = IntConstants.GetValue(39404) <> 0
                targetCombo.Items.Add(New ComboboxItem(StringResolver.GetString(93268), "", "", Nothing))
                targetCombo.SelectedIndex = targetCombo.Items.Count - IntConstants.GetValue(39408)
            End If

            CType(targetCombo.SelectedItem, ComboboxItem).Text = entryName
            CType(targetCombo.SelectedItem, ComboboxItem).Value = entryText
            CType(targetCombo.SelectedItem, ComboboxItem).Description = entryValue
            ComboRefresher.Refresh(targetCombo)

            ' The pass loop starts on output 1's list and switches to output 2's list on the
            ' designated pass, so each list gets its own new ComboboxItem with the same three
            ' fields.
            If isNew Then
                ' Add the entry to both lists
                Dim listCombo As ComboBox = cb_VideoSource1_Network_AddressList
                For pass As Integer = IntConstants.GetValue(39412) To IntConstants.GetValue(39424) Step IntConstants.GetValue(39420)
                    If pass = IntConstants.GetValue(39416) Then
                        listCombo = cb_VideoSource2_Network_AddressList
                    End If
                    listCombo.Items.Add(New ComboboxItem(entryName, entryText, entryValue, Nothing))
                Next pass
            Else
                ' Update the entry in both lists
                Dim previousKey As String = previousName & StringResolver.GetString(7719) & previousText & StringResolver.GetString(7719) & previousValue
                Dim listCombo As ComboBox = cb_VideoSource1_Network_AddressList
                For pass As Integer = IntConstants.GetValue(39452) To IntConstants.GetValue(39512) Step IntConstants.GetValue(39508)
                    If pass = IntConstants.GetValue(39456) Then
                        listCombo = cb_VideoSource2_Network_AddressList
                    End If
                    Dim isUpdated As Boolean = IntConstants.GetValue(39460) <> 0
                    ' Each list is scanned from its last item down, and only the first match is
                    ' updated in place. If nothing matches, the miss is logged with the key and
                    ' list name and the list is left unchanged.
                    For index As Integer = listCombo.Items.Count - IntConstants.GetValue(39464) To IntConstants.GetValue(39480) Step IntConstants.GetValue(39476)
                        Dim item As ComboboxItem = TryCast(listCombo.Items(index), ComboboxItem)
                        If TextComparer.AreEqual(previousKey, item.Text & StringResolver.GetString(7719) & item.Value & StringResolver.GetString(7719) & item.Description, IntConstants.GetValue(39468) <> 0) Then
                            isUpdated = IntConstants.GetValue(39472) <> 0
                            item.Text = entryName
                            item.Value = entryText
                            item.Description = entryValue
                            Exit For
                        End If
                    Next index
                    If Not isUpdated Then
                        subLog(StringResolver.GetString(94045) & previousKey & StringResolver.GetString(94134) & listCombo.Name & StringResolver.GetString(94187))
                    End If
                Next pass
            End If
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected network entry from the sender's editor, and every matching copy from
    ''' both outputs' address lists, after a conflict check and a confirmation. The conflict check
    ''' looks at the other output: its network option and its address list selection.
    ''' </summary>
    Private Sub ApplyEntryToTarget(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim sourceCombo As ComboBox = cb_VideoSource1_Network_EditPresets_AddressList
            Dim otherCombo As ComboBox = cb_VideoSource2_Network_AddressList
            Dim lockOption As RadioButton = rb_VideoSource2_UseNetwork
            Dim outputNumber As Integer = IntConstants.GetValue(39516)
            If sender Is ll_VideoSource2_Network_EditPresets_RemovePreset Then
                sourceCombo = cb_VideoSource2_Network_EditPresets_AddressList
                otherCombo = cb_VideoSource1_Network_AddressList
                lockOption = rb_VideoSource1_UseNetwork
                outputNumber = IntConstants.GetValue(39520)
            End If

            ' The key is built before RemoveAt because the selected item is gone afterwards; it
            ' uses the same name, Value and Description layout as SaveEntryChanges.
            Dim entryKey As String = CStr(funcGetComboboxSelectedText(sourceCombo) & StringResolver.GetString(7719) & funcGetComboboxSelectedValue(sourceCombo, "") & StringResolver.GetString(7719) & SelectedItemReader.GetDescription(sourceCombo))

            ' The conflict check runs only for indexes above the threshold, and only when
            ' dual-source mode, the other output's network option and a selection in its list all
            ' hold; a match shows a message naming outputNumber.
            If sourceCombo.SelectedIndex > IntConstants.GetValue(39524) Then
                If rbDualSource.Checked Then
                    If lockOption.Checked Then
                        If otherCombo.SelectedItem IsNot Nothing Then
                            If TextComparer.AreEqual(funcGetComboboxSelectedText(otherCombo) & StringResolver.GetString(7719) & funcGetComboboxSelectedValue(otherCombo, "") & StringResolver.GetString(7719) & SelectedItemReader.GetDescription(otherCombo), entryKey, IntConstants.GetValue(39528) <> 0) Then
                                Dim conflictAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(94238) & CStr(outputNumber) & StringResolver.GetString(94396) & CStr(outputNumber) & StringResolver.GetString(93528), CType(IntConstants.GetValue(39556), MessageBoxButtons), CType(IntConstants.GetValue(39560), MessageBoxIcon), IntConstants.GetValue(39564) <> 0)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' Any answer other than the accepted value stops here with nothing removed.
            If CInt(ShowMessageBox(StringResolver.GetString(94523), CType(IntConstants.GetValue(39568), MessageBoxButtons), CType(IntConstants.GetValue(39572), MessageBoxIcon), IntConstants.GetValue(39576) <> 0)) <> IntConstants.GetValue(39580) Then
                Exit Sub
            End If

            ' RemoveAt uses the editor's SelectedIndex; afterwards a fixed index is selected only
            ' while the editor has more items than the guard.
            sourceCombo.Items.RemoveAt(sourceCombo.SelectedIndex)
            If sourceCombo.Items.Count > IntConstants.GetValue(39584) Then
                sourceCombo.SelectedIndex = IntConstants.GetValue(39588)
            End If

            ' Remove the entry from both lists
            Dim listCombo As ComboBox = cb_VideoSource1_Network_AddressList
            For pass As Integer = IntConstants.GetValue(39592) To IntConstants.GetValue(39664) Step IntConstants.GetValue(39660)
                If pass = IntConstants.GetValue(39596) Then
                    listCombo = cb_VideoSource2_Network_AddressList
                End If
                Dim isRemoved As Boolean = IntConstants.GetValue(39600) <> 0
                ' Scanning from the end, the first matching item is removed. If the list still has
                ' a selection the scan stops; otherwise a fixed index is selected unless the list
                ' has become too short.
                For index As Integer = listCombo.Items.Count - IntConstants.GetValue(39604) To IntConstants.GetValue(39632) Step IntConstants.GetValue(39628)
                    Dim item As ComboboxItem = TryCast(listCombo.Items(index), ComboboxItem)
                    If TextComparer.AreEqual(item.Text & StringResolver.GetString(7719) & item.Value & StringResolver.GetString(7719) & item.Description, entryKey, IntConstants.GetValue(39608) <> 0) Then
                        isRemoved = IntConstants.GetValue(39612) <> 0
                        listCombo.Items.Remove(item)
                        If listCombo.SelectedIndex <> IntConstants.GetValue(39616) Then
                            If listCombo.SelectedItem IsNot Nothing Then
                                Exit For
                            End If
                        End If
                        If listCombo.Items.Count <= IntConstants.GetValue(39620) Then
                            Exit For
                        End If
                        listCombo.SelectedIndex = IntConstants.GetValue(39624)
                        Exit For
                    End If
                Next index
                ' A miss only logs the key and list name, since the entry has already been removed
                ' from the editor.
                If Not isRemoved Then
                    subLog(StringResolver.GetString(94568) & entryKey & StringResolver.GetString(94645) & listCombo.Name & StringResolver.GetString(94187))
                End If
            Next pass
        Catch ex As Exception
            subLogErr(ex, "")
        End Try
    End Sub

End Class
