Imports App.Instances

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared handler for both outputs. Controls default to the first output and are swapped
    ''' for the second when the sender's name matches. Index 0 clears the fields; any other
    ''' index fills them from the fields stored in the selected entry's text.
    ''' </summary>
    Private Sub OnSourceComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sourceCombo As ComboBox = CType(sender, ComboBox)

            ' Only a real selection is handled
            If TextComparer.AreEqual(Singleton320.GetSelection(sourceCombo), StringResolver.GetString(596), IntConstants.GetValue(38904) <> 0) OrElse App.Instances.StringComparer.Compare(SingletonHolder082.ToText(ComboTextReader.ReadValue(sourceCombo, "")), StringResolver.GetString(92978), IntConstants.GetValue(38908) <> 0) = 0 Then
                Exit Sub
            End If

            Dim recordLink As LinkLabel = InstanceHolder197.GetControl(Me)
            Dim deviceText As TextBox = InstanceHolder353.GetControl(Me)
            Dim videoCombo As ComboBox = InstanceHolder3222.GetControl(Me)
            Dim audioCombo As ComboBox = InstanceHolder249.GetControl(Me)
            Dim waveOutCombo As ComboBox = InstanceHolder1662.GetControl(Me)
            Dim useOutputCheck As CheckBox = InstanceHolder4213.GetControl(Me)

            ' Second output
            If StringMatcher.Matches(LabelAccessor.GetName(CType(sender, Control)), StringResolver.GetString(87859)) Then
                ' All six controls are swapped together. Swapping only some would let one
                ' output's entry write into the other output's fields.
                recordLink = InstanceHolder101.GetControl(Me)
                deviceText = InstanceHolder153.GetControl(Me)
                videoCombo = ControlAccessor02.GetControl(Me)
                audioCombo = InstanceHolder205.GetControl(Me)
                waveOutCombo = ControlAccessor03.GetControl(Me)
                useOutputCheck = ControlAccessor04.GetControl(Me)
            End If

            InstanceHolder2402.SetEnabled(recordLink, sourceCombo.SelectedIndex > IntConstants.GetValue(38912))
            InstanceHolder3113.SetChecked(useOutputCheck, IntConstants.GetValue(38916) <> 0)

            ' Index 0 is the slot for a new entry, not a stored one. ValidateAndAddEntry
            ' appends a new item whenever index 0 is selected, so there is nothing to load
            ' here.
            If sourceCombo.SelectedIndex = 0 Then
                Singleton283.SetText(deviceText, "")
                ComboSelector.SelectItem(videoCombo, StringResolver.GetString(92985))
                ComboSelector.SelectItem(audioCombo, StringResolver.GetString(92992))
                ComboSelector.SelectItem(waveOutCombo, StringResolver.GetString(92999))
            Else
                Singleton283.SetText(deviceText, CStr(ComboDisplayReader.GetDisplay(sourceCombo)))

                ' Select the matching video input, audio input and audio output
                Dim videoLookup As Object = CallByName(ComboTextReader.ReadValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                ComboSelector.SelectItem(videoCombo, CStr(videoLookup(IntConstants.GetValue(38936))))
                Dim audioLookup As Object = CallByName(ComboTextReader.ReadValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                ComboSelector.SelectItem(audioCombo, CStr(audioLookup(IntConstants.GetValue(38956))))
                Dim waveOutLookup As Object = CallByName(ComboTextReader.ReadValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                ComboSelector.SelectItem(waveOutCombo, CStr(waveOutLookup(IntConstants.GetValue(38976))))

                ' Use output device flag
                Dim lineText As String = SingletonHolder419.ToText(ComboTextReader.ReadValue(sourceCombo, ""))
                ' The flag is read only when the stored text has more parts than the count
                ' checked here. Otherwise the check state set before the branch stays. This
                ' lets a shorter stored line load without reading the flag.
                If lineText.Split(ChrW(IntConstants.GetValue(38988))).Length > IntConstants.GetValue(38992) Then
                    Dim flagLookup As Object = CallByName(ComboTextReader.ReadValue(sourceCombo, ""), StringResolver.GetString(93004), CallType.Get, StringResolver.GetString(58313))
                    InstanceHolder3113.SetChecked(useOutputCheck, TextComparer.AreEqual(flagLookup(IntConstants.GetValue(39012)), StringResolver.GetString(13151), IntConstants.GetValue(39016) <> 0))
                End If
            End If
        Catch ex As Exception
            ' Errors go to the shared handler instead of leaving the event. Work done before
            ' the failure stays applied.
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    Private Sub RefreshControlEnabledState(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            InstanceHolder2402.SetEnabled(ControlAccessor12.GetControl(Me), InstanceHolder0643.GetControl(Me).SelectedIndex > IntConstants.GetValue(39020))
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copies every item of one source list into two target lists and then restores their
    ''' selections. The sender decides which pair is rebuilt. In the swapped pair, the two
    ''' targets trade roles.
    ''' </summary>
    Private Sub RebuildComboSelections(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sourceCombo As ComboBox = InstanceHolder145.GetControl(Me)
            Dim firstTarget As ComboBox = InstanceHolder0183.GetControl(Me)
            Dim secondTarget As ComboBox = InstanceHolder2782.GetControl(Me)
            If sender Is ControlAccessor05.GetControl(Me) Then
                sourceCombo = InstanceHolder4293.GetControl(Me)
                firstTarget = InstanceHolder2782.GetControl(Me)
                secondTarget = InstanceHolder0183.GetControl(Me)
            End If

            ' Read before the lists are cleared, because Clear drops the selection and its
            ' value.
            Dim selectedValue As String = CStr(InstanceHolder2732.GetItemValue(secondTarget))

            ' Fallback chain for the index to select: first the source's selection offset by a
            ' constant. If that is too low, the first target's current selection. If still too
            ' low, the source's last item. Finally, a fixed floor.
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

            ' Each target gets its own CreateItem call per source item, so the two lists are
            ' filled independently.
            firstTarget.Items.Clear()
            secondTarget.Items.Clear()

            Dim item As ComboboxItem
            For index As Integer = IntConstants.GetValue(39052) To sourceCombo.Items.Count - IntConstants.GetValue(39048) Step IntConstants.GetValue(39056)
                item = TryCast(sourceCombo.Items(index), ComboboxItem)
                firstTarget.Items.Add(InstanceHolder052.CreateItem(ItemNameReader.GetName(item), CStr(ItemTextReader.GetText(item)), Singleton363.GetValue(item), Nothing))
                secondTarget.Items.Add(InstanceHolder052.CreateItem(ItemNameReader.GetName(item), CStr(ItemTextReader.GetText(item)), Singleton363.GetValue(item), Nothing))
            Next index

            ' Search the previous selection again
            Dim isFound As Boolean = IntConstants.GetValue(39060) <> 0
            For Each entry As ComboboxItem In secondTarget.Items
                If TextComparer.AreEqual(Singleton363.GetValue(entry), selectedValue, IntConstants.GetValue(39064) <> 0) Then
                    isFound = IntConstants.GetValue(39068) <> 0
                    InstanceHolder1252.SelectItem(secondTarget, entry)
                    Exit For
                End If
            Next entry

            ' Clamp to the last index. Setting ComboBox.SelectedIndex beyond the item count
            ' throws ArgumentOutOfRangeException.
            If startIndex > firstTarget.Items.Count - IntConstants.GetValue(39072) Then
                startIndex = firstTarget.Items.Count - IntConstants.GetValue(39076)
            End If

            ' The first target always moves to the computed index. The second takes it only
            ' when its earlier value was not found.
            If startIndex >= IntConstants.GetValue(39080) Then
                If Not isFound Then
                    secondTarget.SelectedIndex = startIndex
                End If
                firstTarget.SelectedIndex = startIndex
            End If

            If sender Is InstanceHolder1142.GetControl(Me) Then
                InstanceHolder026.SetState(InstanceHolder3532.GetControl(Me), IntConstants.GetValue(39084) <> 0)
            Else
                InstanceHolder026.SetState(InstanceHolder072.GetControl(Me), IntConstants.GetValue(39088) <> 0)
            End If

            RefreshStreamingState()
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds or updates an entry in the selected output's list. The text of the first output's
    ''' controls is read first and replaced when the sender is the second output's control.
    ''' </summary>
    Private Sub ValidateAndAddEntry(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim targetCombo As CustomComboBox = InstanceHolder145.GetControl(Me)
            Dim entryName As String = InstanceHolder2432.GetText(InstanceHolder353.GetControl(Me))
            Dim videoValue As String = CStr(ComboTextReader.ReadValue(InstanceHolder3222.GetControl(Me), ""))
            Dim audioValue As String = CStr(ComboTextReader.ReadValue(InstanceHolder249.GetControl(Me), ""))
            Dim waveOutValue As String = CStr(ComboTextReader.ReadValue(InstanceHolder1662.GetControl(Me), ""))
            Dim useOutputCheck As CheckBox = InstanceHolder4213.GetControl(Me)
            If sender Is ControlAccessor01.GetControl(Me) Then
                targetCombo = InstanceHolder4293.GetControl(Me)
                entryName = InstanceHolder2432.GetText(InstanceHolder153.GetControl(Me))
                videoValue = CStr(ComboTextReader.ReadValue(ControlAccessor02.GetControl(Me), ""))
                audioValue = CStr(ComboTextReader.ReadValue(InstanceHolder205.GetControl(Me), ""))
                waveOutValue = CStr(ComboTextReader.ReadValue(ControlAccessor03.GetControl(Me), ""))
                useOutputCheck = ControlAccessor04.GetControl(Me)
            End If

            ' An empty name stops here, before any item is added or changed.
            If App.Instances.StringComparer.Compare(entryName, "", IntConstants.GetValue(39092) <> 0) = 0 Then
                Dim nameAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93015), CType(IntConstants.GetValue(39096), MessageBoxButtons), CType(IntConstants.GetValue(39100), MessageBoxIcon), IntConstants.GetValue(39104) <> 0)
                Exit Sub
            End If

            ' Verify the name is unique
            For index As Integer = IntConstants.GetValue(39112) To targetCombo.Items.Count - IntConstants.GetValue(39108) Step IntConstants.GetValue(39132)
                Dim item As ComboboxItem = TryCast(targetCombo.Items(index), ComboboxItem)
                If index <> targetCombo.SelectedIndex Then
                    If App.Instances.StringComparer.Compare(TextNormalizer.Normalize(SingletonHolder082.ToText(ItemNameReader.GetName(item))), TextNormalizer.Normalize(SingletonHolder082.ToText(entryName)), IntConstants.GetValue(39116) <> 0) = 0 Then
                        Dim duplicateAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93086), CType(IntConstants.GetValue(39120), MessageBoxButtons), CType(IntConstants.GetValue(39124), MessageBoxIcon), IntConstants.GetValue(39128) <> 0)
                        Exit Sub
                    End If
                End If
            Next index

            ' Saving with index 0 selected appends a placeholder item, with the current time
            ' converted as its value, and selects it. The lines below then overwrite its name
            ' and text, so the new and edit paths share one update.
            If targetCombo.SelectedIndex = 0 Then
                Dim createdAt As DateTime = DateTimeProvider.GetNow()
                targetCombo.Items.Add(InstanceHolder052.CreateItem(StringResolver.GetString(93268), "", FileTimeConverter.Convert(createdAt), Nothing))
                targetCombo.SelectedIndex = targetCombo.Items.Count - IntConstants.GetValue(39136)
            End If

            ' Update the selected entry
            InstanceHolder1212.SetName(CType(targetCombo.SelectedItem, ComboboxItem), entryName)
            Dim selectedEntry As ComboboxItem = CType(targetCombo.SelectedItem, ComboboxItem)
            ' Fields are joined in a fixed order that OnSourceComboChanged reads back by
            ' position. Adding or reordering fields here must be mirrored there.
            ItemTextWriter.SetText(selectedEntry, videoValue & StringResolver.GetString(58313) & audioValue & StringResolver.GetString(58313) & waveOutValue & StringResolver.GetString(58313) & Singleton196.Format(CheckBoxCheckedReader.IsChecked(useOutputCheck)))
            ' Refresh so the list shows the changed name.
            ComboRefresher.Refresh(targetCombo)
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected entry of one output after confirmation. The sender picks the
    ''' output, and its number goes into the conflict message.
    ''' </summary>
    Private Sub RemoveSelectedEntry(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim targetCombo As ComboBox = InstanceHolder145.GetControl(Me)
            Dim otherCombo As ComboBox = InstanceHolder2782.GetControl(Me)
            Dim outputNumber As Integer = IntConstants.GetValue(39168)
            If sender Is InstanceHolder101.GetControl(Me) Then
                targetCombo = InstanceHolder4293.GetControl(Me)
                otherCombo = InstanceHolder0183.GetControl(Me)
                outputNumber = IntConstants.GetValue(39172)
            End If

            ' An empty list only shows a message and returns.
            If targetCombo.Items.Count = IntConstants.GetValue(39176) Then
                Dim emptyAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(89920), CType(IntConstants.GetValue(39180), MessageBoxButtons), CType(IntConstants.GetValue(39184), MessageBoxIcon), IntConstants.GetValue(39188) <> 0)
                Exit Sub
            End If

            Dim targetValue As String = CStr(InstanceHolder2732.GetItemValue(targetCombo))
            Dim otherValue As String = CStr(InstanceHolder2732.GetItemValue(otherCombo))

            ' While the form state reads true, an entry whose value equals the one selected in
            ' the other list is refused instead of removed.
            If ConditionChecker.IsTrue(FormStateReader.Read(Me)) Then
                If App.Instances.StringComparer.Compare(targetValue, otherValue, IntConstants.GetValue(39192) <> 0) = 0 Then
                    Dim conflictAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93275) & SingletonHolder262.Format(outputNumber) & StringResolver.GetString(93417) & SingletonHolder262.Format(outputNumber) & StringResolver.GetString(93528), CType(IntConstants.GetValue(39220), MessageBoxButtons), CType(IntConstants.GetValue(39224), MessageBoxIcon), IntConstants.GetValue(39228) <> 0)
                    Exit Sub
                End If
            End If

            ' Removal goes ahead only when the dialog result equals the expected constant. Any
            ' other answer leaves the list unchanged.
            If CInt(ShowMessageBox(StringResolver.GetString(93559), CType(IntConstants.GetValue(39232), MessageBoxButtons), CType(IntConstants.GetValue(39236), MessageBoxIcon), IntConstants.GetValue(39240) <> 0)) <> IntConstants.GetValue(39244) Then
                Exit Sub
            End If

            targetCombo.Items.Remove(targetCombo.SelectedItem)
            targetCombo.SelectedIndex = IntConstants.GetValue(39248)
            ' Only a user's choice raises SelectionChangeCommitted: the new-entry slot's fields are set here.
            OnSourceComboChanged(targetCombo, EventArgs.Empty)
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the selected combo text, optionally rewritten from the item's value. Starts as
    ''' an empty string, so an error returns whatever was assigned before it.
    ''' </summary>
    Private Function BuildDisplayText(ByVal outputIndex As Integer) As String
        BuildDisplayText = ""
        Try
            Dim valueText As String = ""
            If outputIndex = 0 Then
                BuildDisplayText = CStr(ComboTextReader.ReadValue(ControlAccessor06.GetControl(Me), ""))
                valueText = CStr(InstanceHolder2732.GetItemValue(ControlAccessor06.GetControl(Me)))
            Else
                BuildDisplayText = CStr(ComboTextReader.ReadValue(Singleton308.GetControl(Me), ""))
                valueText = CStr(InstanceHolder2732.GetItemValue(Singleton308.GetControl(Me)))
            End If

            If App.Instances.StringComparer.Compare(valueText, "", IntConstants.GetValue(39252) <> 0) <> 0 Then
                ' The transformed value is used only when it is not empty. Otherwise the plain
                ' combo text is returned.
                valueText = TextTransformer.Apply(valueText, IntConstants.GetValue(39256))
                If App.Instances.StringComparer.Compare(valueText, "", IntConstants.GetValue(39260) <> 0) <> 0 Then
                    ' Keeps the text up to the first separator, the same string
                    ' SaveEntryChanges requires in entry text. The two parts taken from the
                    ' value are inserted after it, followed by the rest of the original text.
                    Dim prefixText As String = Split(BuildDisplayText, StringResolver.GetString(64740))(IntConstants.GetValue(39264)) & StringResolver.GetString(64740)
                    Dim remainderText As String = Replace(BuildDisplayText, prefixText, "")
                    BuildDisplayText = prefixText & Split(valueText, StringResolver.GetString(93614))(IntConstants.GetValue(39280)) & StringResolver.GetString(7708) & Split(valueText, StringResolver.GetString(93614))(IntConstants.GetValue(39292)) & StringResolver.GetString(15801) & remainderText
                End If
            End If
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Function

    ''' <summary>
    ''' Updates the label state even when not authenticated. The display text is changed only
    ''' after authentication.
    ''' </summary>
    Private Sub ApplySelectionChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim sourceCombo As ComboBox = TryCast(sender, ComboBox)
            Dim deviceLabel As Label = ControlAccessor07.GetControl(Me)
            Dim displayText As TextBox = InstanceHolder169.GetControl(Me)
            If sourceCombo Is Singleton308.GetControl(Me) Then
                deviceLabel = InstanceHolder3273.GetControl(Me)
                displayText = InstanceHolder3433.GetControl(Me)
            End If

            LabelStateWriter.SetState(deviceLabel, sourceCombo.Items.Count = IntConstants.GetValue(39304))

            If Not globBoolAuthenticatedOK Then
                Exit Sub
            End If

            Singleton283.SetText(displayText, "")
            ' With no selection the display stays empty. Otherwise it shows the prefixed
            ' selected value when the check passes, or the combo text when it does not.
            If sourceCombo.SelectedItem IsNot Nothing Then
                If ValueChecker.Check(InstanceHolder412.GetSelectedValue(sourceCombo)) Then
                    Singleton283.SetText(displayText, CStr(StringResolver.GetString(49620) & InstanceHolder412.GetSelectedValue(sourceCombo)))
                Else
                    Singleton283.SetText(displayText, CStr(ComboTextReader.ReadValue(sourceCombo, "")))
                End If
            End If
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves an edited entry. It then mirrors the change into both list combos so
    ''' other outputs see the same name, text and value.
    ''' </summary>
    Private Sub SaveEntryChanges(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim targetCombo As CustomComboBox = InstanceHolder0862.GetControl(Me)
            Dim entryName As String = InstanceHolder2432.GetText(InstanceHolder0163.GetControl(Me))
            Dim entryText As String = InstanceHolder2432.GetText(InstanceHolder2753.GetControl(Me))
            Dim firstPart As String = InstanceHolder2432.GetText(ControlAccessor08.GetControl(Me))
            Dim secondPart As String = InstanceHolder2432.GetText(ControlAccessor09.GetControl(Me))
            If sender Is InstanceHolder271.GetControl(Me) Then
                targetCombo = InstanceHolder0643.GetControl(Me)
                entryName = InstanceHolder2432.GetText(InstanceHolder167.GetControl(Me))
                entryText = InstanceHolder2432.GetText(InstanceHolder2922.GetControl(Me))
                firstPart = InstanceHolder2432.GetText(Singleton007.GetControl(Me))
                secondPart = InstanceHolder2432.GetText(InstanceHolder115.GetControl(Me))
            End If
            Dim previousName As String = CStr(ComboDisplayReader.GetDisplay(targetCombo))
            Dim previousText As String = CStr(ComboTextReader.ReadValue(targetCombo, ""))
            Dim previousValue As String = CStr(InstanceHolder2732.GetItemValue(targetCombo))

            If App.Instances.StringComparer.Compare(entryName, "", IntConstants.GetValue(39308) <> 0) = 0 Then
                Dim nameAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93621), CType(IntConstants.GetValue(39312), MessageBoxButtons), CType(IntConstants.GetValue(39316), MessageBoxIcon), IntConstants.GetValue(39320) <> 0)
                Exit Sub
            End If

            ' Entry text must contain this separator. BuildDisplayText splits on it to place
            ' the two parts.
            If Not StringMatcher.Matches(entryText, StringResolver.GetString(64740)) Then
                Dim textAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93708), CType(IntConstants.GetValue(39324), MessageBoxButtons), CType(IntConstants.GetValue(39328), MessageBoxIcon), IntConstants.GetValue(39332) <> 0)
                Exit Sub
            End If

            ' Both parts are given or neither
            If App.Instances.StringComparer.Compare(firstPart, "", IntConstants.GetValue(39336) <> 0) = IntConstants.GetValue(39340) Xor App.Instances.StringComparer.Compare(secondPart, "", IntConstants.GetValue(39344) <> 0) = IntConstants.GetValue(39348) Then
                Dim partsAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93956), CType(IntConstants.GetValue(39352), MessageBoxButtons), CType(IntConstants.GetValue(39356), MessageBoxIcon), IntConstants.GetValue(39360) <> 0)
                Exit Sub
            End If

            Dim entryValue As String
            Dim isNew As Boolean

            ' Verify the name is unique
            For index As Integer = IntConstants.GetValue(39368) To targetCombo.Items.Count - IntConstants.GetValue(39364) Step IntConstants.GetValue(39388)
                If index <> targetCombo.SelectedIndex Then
                    If App.Instances.StringComparer.Compare(TextNormalizer.Normalize(SingletonHolder082.ToText(ItemNameReader.GetName(CType(targetCombo.Items(index), ComboboxItem)))), TextNormalizer.Normalize(SingletonHolder082.ToText(entryName)), IntConstants.GetValue(39372) <> 0) = 0 Then
                        Dim duplicateAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(93086), CType(IntConstants.GetValue(39376), MessageBoxButtons), CType(IntConstants.GetValue(39380), MessageBoxIcon), IntConstants.GetValue(39384) <> 0)
                        Exit Sub
                    End If
                End If
            Next index

            entryValue = ""
            ' With no parts the stored value stays empty. Otherwise the parts are joined with
            ' the same separator BuildDisplayText splits on.
            If App.Instances.StringComparer.Compare(firstPart, "", IntConstants.GetValue(39392) <> 0) <> 0 Then
                entryValue = SingletonHolder413.Extract(SingletonHolder366.Combine(firstPart, StringResolver.GetString(93614), secondPart), IntConstants.GetValue(39396))
            End If

            isNew = IntConstants.GetValue(39400) <> 0
            ' Index 0 means a new entry. A blank placeholder is appended and selected, and
            ' isNew routes the change to an add instead of an update in the lists below.
            If targetCombo.SelectedIndex = 0 Then
                isNew = IntConstants.GetValue(39404) <> 0
                targetCombo.Items.Add(InstanceHolder052.CreateItem(StringResolver.GetString(93268), "", "", Nothing))
                targetCombo.SelectedIndex = targetCombo.Items.Count - IntConstants.GetValue(39408)
            End If

            InstanceHolder1212.SetName(CType(targetCombo.SelectedItem, ComboboxItem), entryName)
            ItemTextWriter.SetText(CType(targetCombo.SelectedItem, ComboboxItem), entryText)
            ItemValueWriter.SetValue(CType(targetCombo.SelectedItem, ComboboxItem), entryValue)
            ComboRefresher.Refresh(targetCombo)

            If isNew Then
                ' Add the entry to both lists
                Dim listCombo As ComboBox = ControlAccessor06.GetControl(Me)
                ' Two passes: the first uses the first list combo and the second switches to
                ' the other, so both receive the same item.
                For pass As Integer = IntConstants.GetValue(39412) To IntConstants.GetValue(39424) Step IntConstants.GetValue(39420)
                    If pass = IntConstants.GetValue(39416) Then
                        listCombo = Singleton308.GetControl(Me)
                    End If
                    listCombo.Items.Add(InstanceHolder052.CreateItem(entryName, entryText, entryValue, Nothing))
                Next pass
            Else
                ' Update the entry in both lists
                Dim previousKey As String = previousName & StringResolver.GetString(7719) & previousText & StringResolver.GetString(7719) & previousValue
                Dim listCombo As ComboBox = ControlAccessor06.GetControl(Me)
                For pass As Integer = IntConstants.GetValue(39452) To IntConstants.GetValue(39512) Step IntConstants.GetValue(39508)
                    If pass = IntConstants.GetValue(39456) Then
                        listCombo = Singleton308.GetControl(Me)
                    End If
                    Dim isUpdated As Boolean = IntConstants.GetValue(39460) <> 0
                    ' Searches from the last item. Only the first match from the end is
                    ' updated.
                    For index As Integer = listCombo.Items.Count - IntConstants.GetValue(39464) To IntConstants.GetValue(39480) Step IntConstants.GetValue(39476)
                        Dim item As ComboboxItem = TryCast(listCombo.Items(index), ComboboxItem)
                        If TextComparer.AreEqual(previousKey, ItemNameReader.GetName(item) & StringResolver.GetString(7719) & ItemTextReader.GetText(item) & StringResolver.GetString(7719) & Singleton363.GetValue(item), IntConstants.GetValue(39468) <> 0) Then
                            isUpdated = IntConstants.GetValue(39472) <> 0
                            InstanceHolder1212.SetName(item, entryName)
                            ItemTextWriter.SetText(item, entryText)
                            ItemValueWriter.SetValue(item, entryValue)
                            Exit For
                        End If
                    Next index
                    ' A missing match is reported, not raised, and the other pass still runs.
                    If Not isUpdated Then
                        SingletonHolder225.Report(StringResolver.GetString(94045) & previousKey & StringResolver.GetString(94134) & NameFormatter.Format(LabelAccessor.GetName(listCombo)) & StringResolver.GetString(94187))
                    End If
                Next pass
            End If
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected entry from one output's list and then from both list combos. The
    ''' sender selects which output.
    ''' </summary>
    Private Sub ApplyEntryToTarget(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim sourceCombo As ComboBox = InstanceHolder0862.GetControl(Me)
            Dim otherCombo As ComboBox = Singleton308.GetControl(Me)
            Dim lockOption As RadioButton = ControlAccessor10.GetControl(Me)
            Dim outputNumber As Integer = IntConstants.GetValue(39516)
            If sender Is ControlAccessor12.GetControl(Me) Then
                sourceCombo = InstanceHolder0643.GetControl(Me)
                otherCombo = ControlAccessor06.GetControl(Me)
                lockOption = ControlAccessor11.GetControl(Me)
                outputNumber = IntConstants.GetValue(39520)
            End If

            ' The key is built before removal, because RemoveAt changes the selection the key
            ' is read from.
            Dim entryKey As String = CStr(ComboDisplayReader.GetDisplay(sourceCombo) & StringResolver.GetString(7719) & ComboTextReader.ReadValue(sourceCombo, "") & StringResolver.GetString(7719) & InstanceHolder2732.GetItemValue(sourceCombo))

            ' The conflict check applies only when all of these hold: the selection is past
            ' the threshold, the form state is true, the lock option is checked, and the other
            ' list has a selection. It refuses removal when both selections have the same key.
            If sourceCombo.SelectedIndex > IntConstants.GetValue(39524) Then
                If ConditionChecker.IsTrue(FormStateReader.Read(Me)) Then
                    If InstanceHolder290.IsChecked(lockOption) Then
                        If otherCombo.SelectedItem IsNot Nothing Then
                            If TextComparer.AreEqual(ComboDisplayReader.GetDisplay(otherCombo) & StringResolver.GetString(7719) & ComboTextReader.ReadValue(otherCombo, "") & StringResolver.GetString(7719) & InstanceHolder2732.GetItemValue(otherCombo), entryKey, IntConstants.GetValue(39528) <> 0) Then
                                Dim conflictAnswer As DialogResult = ShowMessageBox(StringResolver.GetString(94238) & SingletonHolder262.Format(outputNumber) & StringResolver.GetString(94396) & SingletonHolder262.Format(outputNumber) & StringResolver.GetString(93528), CType(IntConstants.GetValue(39556), MessageBoxButtons), CType(IntConstants.GetValue(39560), MessageBoxIcon), IntConstants.GetValue(39564) <> 0)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            If CInt(ShowMessageBox(StringResolver.GetString(94523), CType(IntConstants.GetValue(39568), MessageBoxButtons), CType(IntConstants.GetValue(39572), MessageBoxIcon), IntConstants.GetValue(39576) <> 0)) <> IntConstants.GetValue(39580) Then
                Exit Sub
            End If

            ' The list is reselected only while it still has items. Setting an index in an
            ' empty ComboBox throws.
            sourceCombo.Items.RemoveAt(sourceCombo.SelectedIndex)
            If sourceCombo.Items.Count > IntConstants.GetValue(39584) Then
                sourceCombo.SelectedIndex = IntConstants.GetValue(39588)
            End If

            ' Remove the entry from both lists
            Dim listCombo As ComboBox = ControlAccessor06.GetControl(Me)
            For pass As Integer = IntConstants.GetValue(39592) To IntConstants.GetValue(39664) Step IntConstants.GetValue(39660)
                If pass = IntConstants.GetValue(39596) Then
                    listCombo = Singleton308.GetControl(Me)
                End If
                Dim isRemoved As Boolean = IntConstants.GetValue(39600) <> 0
                ' Searches from the last item and stops after the first removal, so only one
                ' matching copy is removed per list.
                For index As Integer = listCombo.Items.Count - IntConstants.GetValue(39604) To IntConstants.GetValue(39632) Step IntConstants.GetValue(39628)
                    Dim item As ComboboxItem = TryCast(listCombo.Items(index), ComboboxItem)
                    If TextComparer.AreEqual(ItemNameReader.GetName(item) & StringResolver.GetString(7719) & ItemTextReader.GetText(item) & StringResolver.GetString(7719) & Singleton363.GetValue(item), entryKey, IntConstants.GetValue(39608) <> 0) Then
                        isRemoved = IntConstants.GetValue(39612) <> 0
                        listCombo.Items.Remove(item)
                        ' An existing valid selection is kept. Otherwise a fixed index is
                        ' selected, but only if enough items remain.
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
                ' A key not found in a list is reported, and the next pass still runs.
                If Not isRemoved Then
                    SingletonHolder225.Report(StringResolver.GetString(94568) & entryKey & StringResolver.GetString(94645) & NameFormatter.Format(LabelAccessor.GetName(listCombo)) & StringResolver.GetString(94187))
                End If
            Next pass
        Catch ex As Exception
            SingletonHolder374.HandleError(ex, "")
        End Try
    End Sub

End Class
