' Saves the monitor's window, label, report and option-page settings into the XML resource, and
' rebuilds the resource when saving fails. It also handles right and left clicks on the tray icons
' and on the form, and fills the context menus and name tables in the chosen language. SaveOptions
' writes every value through XMLres.MainNode or through per-page namespace nodes under it, then
' calls XMLres.Save. If anything in that sequence throws, ReloadXMLres deletes Config.xml, creates
' a fresh resource and reloads an open options form, and the save runs once more. Languages takes
' the language saved under Language/Selected, or else the first word of the current culture's
' English name, links Res to it and repopulates CM, CM_FastOptions, CM_Ex and the name arrays.
Imports System.IO
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Media

Imports mmvLibrary
Imports mmvLibrary.Windows.Forms
Imports mmvLibrary.HelperClasses
Imports mmvLibrary.mmvContextMenu

Partial Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form

    ''' <summary>
    ''' Wraps the whole save in a loop that allows exactly one retry. The first exception reloads
    ''' the resource and loops again. A second exception is rethrown to the caller after the same
    ''' message, reload and log steps.
    ''' </summary>
    Friend Sub SaveOptions()
        ' Starts as False, so the first failure retries and the second one falls through to Throw.
        Dim IsRetry As Boolean
        Do
            Try
                XMLres.MainNode.SetValue("Form", "Left", Me.Left)
                XMLres.MainNode.SetValue("Form", "Top", Me.Top)
                XMLres.MainNode.SetValue("Form", "Width", Me.Width)
                XMLres.MainNode.SetValue("Form", "Height", Me.Height)
                XMLres.MainNode.SetValue("Language", "Selected", Res.SelectedNameLanguage)
                XMLres.MainNode.SetValue("Interface", "SelectedName", SaveSelectedInterfaceName)
                Dim Node As XMLResourceNode
                Dim SectionName As String = "Label"
                ' The four labels are stored 1-based while the array is 0-based, so Label(2) goes
                ' to section "Label3". The time values below go to the plain "Label" section
                ' shared by all labels.
                XMLres.MainNode.SetValue(SectionName & "1", "SCI", Label(0).SelectedCounterIndex)
                XMLres.MainNode.SetValue(SectionName & "2", "SCI", Label(1).SelectedCounterIndex)
                XMLres.MainNode.SetValue(SectionName & "3", "SCI", Label(2).SelectedCounterIndex)
                XMLres.MainNode.SetValue(SectionName & "4", "SCI", Label(3).SelectedCounterIndex)
                XMLres.MainNode.SetValue(SectionName, "TH", MTimeHour)
                XMLres.MainNode.SetValue(SectionName, "TM", MTimeMinute)
                XMLres.MainNode.SetValue(SectionName, "TS", MTimeSecond)
                XMLres.MainNode.SetValue("Remote", "TH", RTimeHour)
                XMLres.MainNode.SetValue("Remote", "TM", RTimeMinute)
                XMLres.MainNode.SetValue("Remote", "TS", RTimeSecond)
                XMLres.MainNode.SetValue("Marker", "Bits", MarkerBits)
                ' Only entries 12 and 13 of CV are saved here, under the "Save" section.
                XMLres.MainNode.SetValue("Save", "CV_12", CV(12))
                XMLres.MainNode.SetValue("Save", "CV_13", CV(13))
                ' The loopback address is not written, so a previously saved non-loopback
                ' "Last/MyIP" value is kept when the current address is 127.0.0.1.
                If MyIP <> "127.0.0.1" Then
                    XMLres.MainNode.SetValue("Last", "MyIP", MyIP)
                End If
                ' Report values go into a child namespace node instead of MainNode directly. The
                ' report date is split into year, month, day and hour, so only hour precision is
                ' kept.
                Node = XMLres.MainNode.NamespaceNode("Report")
                Node.SetValue("SaveCurrentReportValueEvery", "Seconds", SaveCurrentReportValueEvery)
                Node.SetValue("ReportValue", "DU_UP_TIME", ReportValue.DU_UP_TIME)
                Node.SetValue("ReportValue", "Date.Year", ReportValue.Date.Year)
                Node.SetValue("ReportValue", "Date.Month", ReportValue.Date.Month)
                Node.SetValue("ReportValue", "Date.Day", ReportValue.Date.Day)
                Node.SetValue("ReportValue", "Date.Hour", ReportValue.Date.Hour)
                Dim i As Integer
                Dim PageName As String = "Page"
                ' Each option page gets its own namespace node named after the page, and the same
                ' name is reused as the section inside that node. For example, "Page0" values are
                ' stored under node "Page0", section "Page0". Later names such as "Page1.1" and
                ' "Page5.0" are literal strings, not numbers.
                SectionName = PageName & "0"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "StartUp", Opt.StartUp)
                Node.SetValue(SectionName, "ShowHelpInf", Opt.ShowHelpInf)
                Node.SetValue(SectionName, "NUD7", Opt.NUD7)
                Node.SetValue(SectionName, "CheckCountCopyPrograms", Opt.CheckCountCopyPrograms)
                Node.SetValue(SectionName, "ShowToolTip", Opt.ShowToolTip)
                Node.SetValue(SectionName, "GiveOutInquiryClosingProgram", Opt.GiveOutInquiryClosingProgram)
                Node.SetValue(SectionName, "AllowHotChangeCounters", Opt.AllowHotChangeCounters)
                Node.SetValue(SectionName, "AllowCM", Opt.AllowCM)
                Node.SetValue(SectionName, "ForbidMouseEvents", Opt.ForbidMouseEvents)
                Node.SetValue(SectionName, "CB10", Opt.CB10)
                Node.SetValue(SectionName, "NUD12", Opt.NUD12)
                Node.SetValue(SectionName, "SplashScreen", Opt.SplashScreen)
                Node.SetValue(SectionName, "NUD15", Opt.NUD15)
                Node.SetValue(SectionName, "DelayStartUp", Opt.DelayStartUp)
                SectionName = PageName & "1"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "MaxSize", Opt.MaxSize)
                Node.SetValue(SectionName, "NUD8", Opt.NUD8)
                Node.SetValue(SectionName, "ForbidRestrictionRegion", Opt.ForbidRestrictionRegion)
                Node.SetValue(SectionName, "ShowDisplayTimeGrid", Opt.ShowDisplayTimeGrid)
                Node.SetValue(SectionName, "NUD9", Opt.NUD9)
                Node.SetValue(SectionName, "ShowIndexInMaxGraph", Opt.ShowIndexInMaxGraph)
                Node.SetValue(SectionName, "ShowMaxValueInQueue", Opt.ShowMaxValueInQueue)
                Node.SetValue(SectionName, "ShowMaxDL_UL", Opt.ShowMaxDL_UL)
                Node.SetValue(SectionName, "ShowRemoteConnected", Opt.ShowRemoteConnected)
                SectionName = PageName & "1.1"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "NUD2", Opt.NUD2)
                Node.SetValue(SectionName, "AllowDrawBackColorInLabel", Opt.AllowDrawBackColorInLabel)
                Node.SetValue(SectionName, "AlphaBackColorInLabel", Opt.AlphaBackColorInLabel)
                Node.SetValue(SectionName, "MaxFontSize", Opt.MaxFontSize)
                Node.SetValue(SectionName, "FixSizeFont", Opt.FixSizeFont)
                Node.SetValue(SectionName, "CB8", Opt.CB8)
                Node.SetValue(SectionName, "LabelFont", Opt.LabelFont)
                SectionName = PageName & "2"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "CB6", Opt.CB6)
                Node.SetValue(SectionName, "IsKbSet", Opt.IsKbSet)
                ' LU_Type is read from the form itself rather than from Opt, unlike its
                ' neighbours.
                Node.SetValue(SectionName, "LU_Type", LU_Type)
                Node.SetValue(SectionName, "ViewGWindow", Opt.ViewGWindow)
                Node.SetValue(SectionName, "IsOneLine", Opt.IsOneLine)
                Node.SetValue(SectionName, "SF_InLabel", Opt.SF_InLabel)
                Node.SetValue(SectionName, "SetTimeByCalculateMiddleValue", Opt.SetTimeByCalculateMiddleValue)
                SectionName = PageName & "3"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "ToEscapeFromMouse", Opt.ToEscapeFromMouse)
                Node.SetValue(SectionName, "UseAlphaWindow", Opt.UseAlphaWindow)
                Node.SetValue(SectionName, "NUD10", Opt.NUD10)
                Node.SetValue(SectionName, "AtStartUpToTurn", Opt.AtStartUpToTurn)
                Node.SetValue(SectionName, "HideAtIdleTimes", Opt.HideAtIdleTimes)
                Node.SetValue(SectionName, "NUD11", Opt.NUD11)
                Node.SetValue(SectionName, "FixSizeWindow", Opt.FixSizeWindow)
                Node.SetValue(SectionName, "AllowMoveWindow", Opt.AllowMoveWindow)
                Node.SetValue(SectionName, "TopMostWindow", Opt.TopMostWindow)
                Node.SetValue(SectionName, "MagneticBorder", Opt.MagneticBorder)
                Node.SetValue(SectionName, "NUD12", Opt.NUD12)
                Node.SetValue(SectionName, "RB_wState", Opt.RB_wState)
                Node.SetValue(SectionName, "CB3", Opt.CB3)
                Node.SetValue(SectionName, "NUD13", Opt.NUD13)
                ' The stored key is spelled differently from the Opt member it holds. Renaming the
                ' key string changes where the value lands in the XML.
                Node.SetValue(SectionName, "HideWindowInterfasesIsNothing", Opt.HideWindowInterfacesIsNothing)
                Node.SetValue(SectionName, "NUD24", Opt.NUD24)
                Node.SetValue(SectionName, "revTransparent", Opt.revTransparent)
                Node.SetValue(SectionName, "NUD25", Opt.NUD25)
                SectionName = PageName & "4"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "CB14", Opt.CB14)
                Node.SetValue(SectionName, "SoundVolume", Opt.SoundVolume)
                Node.SetValue(SectionName, "NUD5", Opt.NUD5)
                Node.SetValue(SectionName, "AllowDelayHideMessageWindow", Opt.AllowDelayHideMessageWindow)
                ' Nests a further node named by WM_WM inside the Page4 node. SectionName is still
                ' "Page4", so the message entries are written with that section inside the nested
                ' node.
                Node = Node.NamespaceNode(WM_WM)
                ' Writes five values for each of the 14 message slots, 0 through 13, for 70 values
                ' in all. Each key is a prefix constant plus the slot index; for example, slot 3
                ' of the sound flags is stored under WM_ASM & "3".
                For i = 0 To 13
                    Node.SetValue(SectionName, WM_ASM & Convert.ToString(i), Opt.WM_AllowSoundMessages(i))
                    Node.SetValue(SectionName, WM_Path & Convert.ToString(i), Opt.WM_PathSounds(i))
                    Node.SetValue(SectionName, WM_ATM & Convert.ToString(i), Opt.WM_AllowTextMessages(i))
                    Node.SetValue(SectionName, WM_CS & Convert.ToString(i), Opt.WM_ColorSchemes(i))
                    Node.SetValue(SectionName, WM_Value & Convert.ToString(i), Opt.WM_SaveValues(i))
                Next
                SectionName = PageName & "4.1"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "AddMessageToLog", Opt.AddMessageToLog)
                Node.SetValue(SectionName, "MaxMessageInLog", Opt.MaxMessageInLog)
                Node.SetValue(SectionName, "NUD20", Opt.NUD20)
                SectionName = PageName & "5.0"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "AutoEraseReport", Opt.AutoEraseReport)
                Node.SetValue(SectionName, "HideNothingDate", Opt.HideNothingDate)
                Node.SetValue(SectionName, "NUD16", Opt.NUD16)
                Node.SetValue(SectionName, "NUD21", Opt.NUD21)
                Node.SetValue(SectionName, "NUD22", Opt.NUD22)
                SectionName = PageName & "6"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "NI_ICT", Opt.NI_ICT)
                Node.SetValue(SectionName, "NI_CST", Opt.NI_CST)
                Node.SetValue(SectionName, "TimeRefresh", Opt.TimeRefresh)
                Node.SetValue(SectionName, "DrawRE", Opt.DrawRE)
                Node.SetValue(SectionName, "IsGWindowHide", Opt.IsGWindowHide)
                SectionName = PageName & "7"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "OSD_Enabled", Opt.OSD_Enabled)
                Node.SetValue(SectionName, "OSD_Font", Opt.OSD_Font)
                Node.SetValue(SectionName, "OSD_FormLeft", Opt.OSD_FormLeft)
                Node.SetValue(SectionName, "OSD_FormTop", Opt.OSD_FormTop)
                Node.SetValue(SectionName, "OSD_TrimRegion", Opt.OSD_TrimRegion)
                Node.SetValue(SectionName, "OSD_InBoundScreen", Opt.OSD_InBoundScreen)
                Node.SetValue(SectionName, "OSD_CountersQueue", Opt.OSD_CountersQueue)
                Node.SetValue(SectionName, "OSD_Hide", Opt.OSD_Hide)
                Node.SetValue(SectionName, "OSD_IconWidth", Opt.OSD_IconWidth)
                Node.SetValue(SectionName, "OSD_IconHeight", Opt.OSD_IconHeight)
                Node.SetValue(SectionName, "OSD_IsIcon", Opt.OSD_IsIcon)
                Node.SetValue(SectionName, "OSD_PathToIcon", Opt.OSD_PathToIcon)
                Node.SetValue(SectionName, "OSD_AutoHideEnabled", Opt.OSD_AutoHideEnabled)
                Node.SetValue(SectionName, "OSD_IsAutoCloseState", Opt.OSD_IsAutoCloseState)
                Node.SetValue(SectionName, "OSD_AutoShowFocusCursor", Opt.OSD_AutoShowFocusCursor)
                SectionName = PageName & "8"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "RO_Enabled", Opt.RO_Enabled)
                Node.SetValue(SectionName, "RO_DI", Opt.RO_DI)
                Node.SetValue(SectionName, "RO_DF", Opt.RO_DF)
                Node.SetValue(SectionName, "RO_EI", Opt.RO_EI)
                Node.SetValue(SectionName, "RO_EF", Opt.RO_EF)
                Node.SetValue(SectionName, "RO_IFRestore", Opt.RO_IFRestore)
                Node.SetValue(SectionName, "RO_EraseCV12_13", Opt.RO_EraseCV12_13)
                Node.SetValue(SectionName, "RO_EraseCV15", Opt.RO_EraseCV15)
                Node.SetValue(SectionName, "RO_StopCV15", Opt.RO_StopCV15)
                Node.SetValue(SectionName, "RO_EraseCV16", Opt.RO_EraseCV16)
                Node.SetValue(SectionName, "RO_SaveCV16", Opt.RO_SaveCV16)
                SectionName = PageName & "99"
                Node = XMLres.MainNode.NamespaceNode(SectionName)
                Node.SetValue(SectionName, "SetColorsInCM2", Opt.SetColorsInCM2)
                Node.SetValue(SectionName, "StartUpAutoEraseCV12_CV13", Opt.StartUpAutoEraseCV12_CV13)
                Node.SetValue(SectionName, "AutoEraseDL_UL_Max", Opt.AutoEraseDL_UL_Max)
                Node.SetValue(SectionName, "AutoEraseDL_UL_MaxSet", Opt.AutoEraseDL_UL_MaxSet)
                Node.SetValue(SectionName, "StartUpAutoEraseCV15", Opt.StartUpAutoEraseCV15)
                Node.SetValue(SectionName, "CB13", Opt.CB13)
                Node.SetValue(SectionName, "CBC1", Opt.CBC1)
                ' Colors sit in a child node of Page99, section "Color". Keys run "C0" to "C76",
                ' which means Opt.Colors must have at least 77 entries.
                Node = Node.NamespaceNode("Colors")
                For i = 0 To 76
                    Node.SetValue("Color", "C" & Convert.ToString(i), Opt.Colors(i))
                Next
                ' The damage flag is cleared only when ProgramIsTerminate is set. A save made
                ' while the program keeps running leaves the stored flag unchanged.
                If ProgramIsTerminate Then
                    XMLres.MainNode.SetValue("ProgramWork", "IsDamaged", False)
                End If
                ' Save is the last step inside the Try, so a failure in any SetValue above or in
                ' Save itself goes to the retry path.
                XMLres.Save()
            Catch ex As Exception
                ' The warning appears on every failure, including the second one that is then
                ' rethrown.
                MsgBox(Res.GetString("5", Lang_G), MsgBoxStyle.Exclamation)
                ' The resource is rebuilt before the error is logged, so the retry writes into the
                ' new XMLres. If Config.xml does not exist, ReloadXMLres changes nothing and the
                ' retry uses the same resource.
                ReloadXMLres()
                Log.WriteEntry(Application.ProductName, ex, EventLogEntryType.Error)
                If Not IsRetry Then
                    IsRetry = True
                    Continue Do
                End If
                ' A bare Throw keeps the original exception and stack trace for the caller.
                Throw
            End Try
            ' Leaves the loop after a successful save. Without it the Do loop would run the save
            ' again indefinitely.
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Both tray icons share this handler. Right click opens the main context menu, and left click
    ''' toggles the window. Unlike the form's own right-click handler, this one does not check
    ''' AllowCM or ForbidMouseEvents.
    ''' </summary>
    Private Sub NotifyIcons_1_2_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NotifyIcon1.MouseUp, NotifyIcon2.MouseUp 'IsWindowHideAutomatically, AutomaticallyHideWindowInterfacesIsNothing
        'ContextMenu
        If e.Button = MouseButtons.Right Then
            ' MousePosition is in screen coordinates, so the menu opens at the cursor wherever the
            ' icon sits.
            CM.Show(Me, MousePosition)
        End If
        'Left Button
        If e.Button = MouseButtons.Left Then
            Visible = Not Visible
            ' A manual toggle clears both flags that mark the window as hidden automatically, so
            ' the window no longer counts as auto-hidden.
            IsWindowHideAutomatically = False : AutomaticallyHideWindowInterfacesIsNothing = False
            ' In this single-line If, all three statements after Then belong to the shown case:
            ' activate, show and reset DelayHideWindow to 0. Helper.FreeMemory runs only when the
            ' window has just been hidden.
            If Visible Then Activate() : Show() : DelayHideWindow = 0 Else Helper.FreeMemory()
        End If
    End Sub

    ''' <summary>
    ''' Discards the current resource and rebuilds it from scratch, but only when Config.xml exists
    ''' in the startup folder. An IOException from the delete is ignored, so a locked file does not
    ''' stop CreateXMLres from running.
    ''' </summary>
    Friend Sub ReloadXMLres()
        Try
            Dim fn As String = Application.StartupPath & "\Config.xml"
            If File.Exists(fn) Then
                XMLres = Nothing
                Try
                    File.Delete(fn)
                Catch ex As IO.IOException
                End Try
                ' CreateXMLres runs after XMLres has been set to Nothing, so every later access
                ' uses the newly created resource.
                CreateXMLres()
                ' An open options form is refreshed from the new resource by calling LoadOptions
                ' and then ShowOptions(True), in that order.
                If OptForm IsNot Nothing Then LoadOptions() : ShowOptions(True)
            End If
        Catch ex As IO.IOException
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows the context menu for a right click on the form only when all four conditions hold: no
    ''' label is selected, AllowCM is set and ForbidMouseEvents is not. AndAlso stops at the first
    ''' condition that fails.
    ''' </summary>
    Private Sub Monitor_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp
        If e.Button = MouseButtons.Right Then
            If Not Label(0).IsSelected AndAlso Not Label(1).IsSelected AndAlso Not Label(2).IsSelected AndAlso Not Label(3).IsSelected AndAlso Opt.AllowCM AndAlso Not Opt.ForbidMouseEvents Then CM.Show(Me, MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Reads "Language/Selected" from the main resource node, with DefaultName passed as the
    ''' fallback value. Languages calls it with Nothing and treats a Nothing or blank result as "no
    ''' saved choice".
    ''' </summary>
    Friend Function GetSelectedLanguageName(ByVal DefaultName As String) As String
        Return Convert.ToString(XMLres.MainNode.GetValue("Language", "Selected", DefaultName))
    End Function

    Friend Sub Languages()
        Dim i As Integer
        Dim LanguageName As String = GetSelectedLanguageName(Nothing)
        ' The fallback takes the leading word characters of the culture's English name. For
        ' example, "English (United States)" matches "English", which is then used as the resource
        ' file link.
        If LanguageName Is Nothing OrElse Trim(LanguageName).Length = 0 Then
            LanguageName = Regex.Match(Application.CurrentCulture.EnglishName, "^\w+").Value
        End If
        ' The resource file is switched before any GetString call below, so every menu text comes
        ' from the newly linked language.
        Res.LinkResourceFile = LanguageName
        ' Each menu is cleared before it is refilled, so calling Languages again replaces the
        ' items instead of appending duplicates.
        With CM_Ex.MenuItems.Items
            .Clear()
            .Add(Res.GetString("36", Lang_M), False)
            .Add(Res.GetString("37"), False)
        End With
        ' Fourteen items are added, indices 0 to 13. The last two become parents of submenus
        ' below: item 12, text "19", opens CM_FastChangeLanguages, and item 13, text "38", opens
        ' CM_Ex. Inserting items earlier shifts these indices.
        With CM_FastOptions.MenuItems.Items
            .Clear()
            .Add(Res.GetString("5"), True)
            .Add(Res.GetString("9"), True)
            .Add(Res.GetString("11"), True)
            .Add(Res.GetString("8"), True)
            .Add(Res.GetString("10"), False)
            .Add(Res.GetString("13"), True)
            .Add(Res.GetString("12"), True)
            .Add(Res.GetString("6"), True)
            .Add(Res.GetString("7"), True)
            .Add(Res.GetString("14"), False)
            .Add(Res.GetString("33"), True)
            .Add(Res.GetString("34"), True)
            .Add(Res.GetString("19"), GetImage(7))
            .Add(Res.GetString("38"), GetImage(15))
            .Item(12).ParentMenu = CM_FastChangeLanguages
            .Item(13).ParentMenu = CM_Ex
        End With
        ' Twenty entries are added, with "-" entries as separators. Entry 10 has empty text and
        ' only an image.
        With CM.MenuItems.Items
            .Clear()
            .Add(Res.GetString("4"), GetImage(0))
            .Add("-")
            .Add(Res.GetString("15"), GetImage(1))
            .Add(Res.GetString("17"), False)
            .Add("-")
            .Add(Res.GetString("18"), GetImage(6))
            .Add("-")
            .Add(Res.GetString("1"), GetImage(2))
            .Add(Res.GetString("16"), GetImage(3))
            .Add("-")
            .Add("", GetImage(12))
            .Add("-")
            .Add(Res.GetString("32"), GetImage(14))
            .Add("-")
            .Add(Res.GetString("21"), GetImage(9))
            .Add("-")
            .Add(Res.GetString("20"), GetImage(4))
            .Add(Res.GetString("3"), GetImage(8))
            .Add("-")
            .Add(Res.GetString("2"), GetImage(5))
        End With
        ' Index 8 is the entry with text "16" and image 3, counted after the separators at 1, 4
        ' and 6. It opens CM_FastOptions, so adding or removing items above it moves the submenu
        ' to a different entry.
        CM.MenuItems.Items(8).ParentMenu = CM_FastOptions
        ' Resource keys start at "1", so slot i receives key i+1. The 11 type names come from
        ' Lang_NT keys "1" to "11".
        For i = 0 To 10
            TypeNameValues(i) = Res.GetString(Convert.ToString(i + 1), Lang_NT)
        Next
        strInterfacesIsNothing = Res.GetString("1", Lang_G)
        ' The 31 short counter names are loaded from Lang_SNC keys "1" to "31" in the same way.
        For i = 0 To 30
            ShortNameCounters(i) = Res.GetString(Convert.ToString(i + 1), Lang_SNC)
        Next
        ' Repaints the form so text drawn on it picks up the new language.
        Me.Invalidate()
        ' The options form's text is updated only when that form currently exists.
        If OptForm IsNot Nothing Then
            SetLanguagesInOptionsForm()
        End If
    End Sub
End Class
