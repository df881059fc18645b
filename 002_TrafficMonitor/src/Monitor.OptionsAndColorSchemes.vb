' Holds the colour-scheme store and the option and record types of the Monitor form.
' CreateCS_XMLres must run first, because the scheme methods here all read through the CS_XMLres
' field it assigns. ColorScheme_UpdateCB15 lists the stored scheme names in OptForm.ComboBox15,
' and ColorScheme_VerifyExistName checks a name against the same list. ColorScheme_GetCSC reads a
' scheme's 13 colours and fills any gaps from ColorScheme_ColorByDefault. GetDefaultColors
' supplies 77 separate defaults, one for each slot of OptionsClass.Colors.
Partial Class Monitor
    Inherits mmvLibrary.Windows.Forms.Form


#Region " OOP - Classes : Options & ColorScheme "


#Region " Resource \ ColorScheme "
    ''' <summary>
    ''' Builds the scheme store in the application start-up folder with automatic saving turned off.
    ''' On failure it shows a warning, logs the exception and runs the whole block once more. A
    ''' second failure is rethrown to the caller.
    ''' </summary>
    Friend Sub CreateCS_XMLres()
        ' The flag is local, so every call gets one retry no matter how earlier calls ended.
        Dim Retried As Boolean
START:
        Try
            Me.CS_XMLres = New mmvLibrary.HelperClasses.XMLResource(Application.StartupPath)
            Me.CS_XMLres.AutoSave = False
            Me.CS_XMLres.Create("ColorSchemes", "Traffic_Monitor_ColorSchemes", _
             "This file is necessary for preservation of your color schemes, do not delete it!", False)
            Me.CS_XMLres.ActiveResourceName = "ColorSchemes"
        Catch ex As Exception
            ' The warning text comes from resource "5" in the language held by Monitor.Lang_G.
            MsgBox(Me.Res.GetString("5", Monitor.Lang_G), MsgBoxStyle.Exclamation)
            ' The exception is logged as an error entry under the product name before any retry,
            ' so a failure that is retried still leaves a record.
            Log.WriteEntry(Application.ProductName, ex, EventLogEntryType.Error)
            If Not Retried Then
                Retried = True
                GoTo START
            End If
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the scheme list. Item 0 is the localized string "146", and every stored scheme name
    ''' follows it. The earlier selection is kept when its index still exists.
    ''' </summary>
    Friend Sub ColorScheme_UpdateCB15()
        Dim MNames() As String = Me.CS_XMLres.MainNode.GetAllNamespaceNames
        Dim SelectIndex As Integer = OptForm.ComboBox15.SelectedIndex
        With OptForm.ComboBox15.Items
            .Clear()
            .Add(Me.Res.GetString("146"))
            If Not MNames Is Nothing Then
                .AddRange(MNames)
            End If
        End With
        ' An old index past the new end resets to 0. For example, index 3 with one stored name
        ' gives two items whose last index is 1, so the selection becomes 0. An old index of -1 is
        ' never greater than the last index, so a list with no selection stays unselected.
        If SelectIndex > OptForm.ComboBox15.Items.Count - 1 Then OptForm.ComboBox15.SelectedIndex = 0 Else OptForm.ComboBox15.SelectedIndex = SelectIndex
    End Sub
    ''' <summary>
    ''' Returns Name itself when it equals one of the stored scheme names. Otherwise it returns an
    ''' empty string, which also happens when no schemes are stored at all.
    ''' </summary>
    Friend Function ColorScheme_VerifyExistName(ByVal Name As String) As String
        Dim MNames() As String = Me.CS_XMLres.MainNode.GetAllNamespaceNames
        If MNames Is Nothing Then Return ""
        For Index As Integer = 0 To MNames.Length - 1
            If Name = MNames(Index) Then Return Name
        Next
        Return ""
    End Function
    Friend Class ColorSchemeClass
        ''' <summary>
        ''' The array has 13 slots, indices 0 to 12, which match the 13 entries of
        ''' ColorScheme_ColorByDefault one for one.
        ''' </summary>
        Friend Colors(12) As Color
    End Class
    ''' <summary>
    ''' Any colour missing from the file falls back to the matching entry of
    ''' ColorScheme_ColorByDefault. For example, a scheme with no stored colour 2 gets Color.Blue.
    ''' </summary>
    Friend Function ColorScheme_GetCSC(ByVal Name As String) As ColorSchemeClass
        ' Each colour is stored under the "Color" path with its index as the key text. For
        ' example, colour 4 is read from key "4".
        Const Path As String = "Color"
        Dim CSC As New ColorSchemeClass
        Dim Namespace_ As mmvLibrary.HelperClasses.XMLResourceNode = Me.CS_XMLres.MainNode.NamespaceNode(Name)
        ' The loop bound comes from the array length, so every one of the 13 colours is set,
        ' either from the file or from its default.
        For Index As Integer = 0 To CSC.Colors.Length - 1
            CSC.Colors(Index) = CType(Namespace_.GetValue(Path, Convert.ToString(Index), Me.ColorScheme_ColorByDefault(Index)), Color)
        Next
        Return CSC
    End Function
    ''' <summary>
    ''' The table is rebuilt on every call. An Index outside 0 to 12 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Friend Function ColorScheme_ColorByDefault(ByVal Index As Integer) As Color
        Dim DefaultColors() As Color = New Color() {Color.Yellow, Color.Black, Color.Blue, Color.White, Color.Lime, _
                            Color.Black, Color.Blue, Color.Violet, Color.White, Color.Lime, _
                            Color.Red, Color.White, Color.Black}
        Return DefaultColors(Index)
    End Function
#End Region
#Region " Options "
    ''' <summary>
    ''' A plain holder of option values with no logic. Each field keeps its .NET default (False, 0
    ''' or Nothing) until something assigns it.
    ''' </summary>
    Friend Class OptionsClass
        Friend StartUp As Boolean
        Friend ShowHelpInf As Boolean, NUD7 As Integer, CheckCountCopyPrograms, GiveOutInquiryClosingProgram, _
               AllowCM As Boolean, CB10, NUD15 As Integer, AllowHotChangeCounters, ForbidMouseEvents, ShowToolTip, SplashScreen As Boolean, DelayStartUp As Integer, _
               MaxSize, ForbidRestrictionRegion, ShowDisplayTimeGrid As Boolean, NUD9, CB8 As Integer, ShowMaxDL_UL, ShowMaxValueInQueue, ShowIndexInMaxGraph As Boolean, _
               ShowRemoteConnected As Boolean, NUD2 As Integer, MaxFontSize As Integer, AllowDrawBackColorInLabel As Boolean, AlphaBackColorInLabel As Integer, _
               FixSizeFont As Boolean, NUD8 As Integer, LabelFont As Font, ViewGWindow As Integer, IsOneLine As Boolean, SF_InLabel As Integer
        Friend SetTimeByCalculateMiddleValue As Integer, IsKbSet As Boolean, CB6 As Integer, ToEscapeFromMouse, UseAlphaWindow As Boolean, NUD10 As Integer, AtStartUpToTurn, HideAtIdleTimes As Boolean, NUD11 As Integer, FixSizeWindow, _
               AllowMoveWindow, TopMostWindow, MagneticBorder As Boolean, NUD12 As Integer, RB_wState, CB3, NUD13 As Integer, HideWindowInterfacesIsNothing As Boolean, _
                NUD24 As Integer, revTransparent As Boolean, NUD25, CB14, SoundVolume As Integer, AllowDelayHideMessageWindow As Boolean, NUD20 As Integer, AddMessageToLog As Boolean, MaxMessageInLog As Integer
        Friend Const WM_Count As Integer = 13
        ''' <summary>
        ''' Each WM_ array is declared with upper bound 13, which gives 14 slots, indices 0 to 13.
        ''' </summary>
        Friend WM_AllowSoundMessages(13) As Boolean, WM_PathSounds(13) As String, WM_AllowTextMessages(13) As Boolean, WM_ColorSchemes(13) As String, WM_SaveValues(13), NUD5 As Integer
        Friend AutoEraseReport As Boolean, NUD16 As Integer, HideNothingDate As Boolean, NUD21 As Integer, NUD22 As Integer, NI_ICT As Integer, NI_CST As Integer
        Friend TimeRefresh As Byte, DrawRE, IsGWindowHide As Boolean
        ''' <summary>
        ''' OSD_CountersQueue is declared without a size, so it stays Nothing until an array is
        ''' assigned to it.
        ''' </summary>
        Friend OSD_Enabled As Boolean, OSD_Font As Font, OSD_TrimRegion As Boolean, OSD_InBoundScreen As Boolean, OSD_CountersQueue() As Byte, OSD_FormLeft As Integer, _
                OSD_FormTop As Integer, OSD_IconWidth As Integer, OSD_IconHeight As Integer, OSD_PathToIcon As String, OSD_Hide As Boolean, OSD_IsIcon As Boolean, _
                OSD_AutoHideEnabled As Boolean, OSD_IsAutoCloseState As Boolean
        Friend OSD_AutoShowFocusCursor As Boolean
        Friend RO_Enabled As Boolean, RO_EI As Boolean, RO_EF As Boolean, RO_DI As Boolean, RO_DF As Boolean, RO_IFRestore As Boolean, RO_EraseCV12_13 As Boolean, _
        RO_EraseCV15 As Boolean, RO_StopCV15 As Boolean, RO_EraseCV16 As Boolean, RO_SaveCV16 As Boolean
        Friend CB13 As Integer
        Friend CBC1 As Integer, SetColorsInCM2 As Boolean, AutoEraseDL_UL_Max As Boolean, AutoEraseDL_UL_MaxSet As Integer, StartUpAutoEraseCV12_CV13 As Boolean, StartUpAutoEraseCV15 As Boolean
        ''' <summary>
        ''' Colors(76) gives 77 slots, one for each index that GetDefaultColors handles.
        ''' </summary>
        Friend Colors(76) As Color
    End Class

#End Region
    ''' <summary>
    ''' One report record: a date plus the UL, DL and DU_UP_TIME values, all held as Long.
    ''' </summary>
    Friend Structure ReportValueStructure
        Friend [Date] As Date
        Friend UL, DL, DU_UP_TIME As Long
    End Structure

    
    ''' <summary>
    ''' Private, so only code inside Monitor can declare values of this type.
    ''' </summary>
    Private Structure ValueInQueueStructure
        Friend UL, DL As Long
    End Structure

    ''' <summary>
    ''' Pairs a message text with a colour-scheme name, both held as strings.
    ''' </summary>
    Friend Structure WarningMessageStructure
        Friend ColorScheme, Text As String
    End Structure

#End Region

#Region " Colors Default "
    ''' <summary>
    ''' Shared, so it can be called without a Monitor instance. Indices 0 to 76 each return a fixed
    ''' colour, and some of them are system colours that follow the user's display settings. Any
    ''' other index matches no Case, so the function returns the default Color value, Color.Empty,
    ''' instead of raising an error.
    ''' </summary>
    Friend Shared Function GetDefaultColors(ByVal Index As Integer) As Color
        Select Case Index
            Case 0 : Return Color.FromArgb(255, 254, 234)
            Case 1 : Return Color.Red
            Case 2 : Return Color.Lime
            Case 3 : Return Color.Yellow
            Case 4 : Return Color.Black
            Case 5 : Return Color.FromArgb(170, 170, 170)
            Case 6 : Return Color.FromArgb(232, 255, 255)
            Case 7 : Return Color.Black
            Case 8 : Return Color.Black
            Case 9 : Return Color.FromArgb(232, 255, 255)
            Case 10 : Return Color.Black
            Case 11 : Return Color.Blue
            Case 12 : Return Color.Black
            Case 13 : Return Color.FromArgb(232, 255, 255)
            Case 14 : Return Color.Blue
            Case 15 : Return Color.Brown
            Case 16 : Return Color.Yellow
            Case 17 : Return Color.Black
            Case 18 : Return Color.Yellow
            Case 19 : Return Color.Blue
            Case 20 : Return Color.Lime
            Case 21 : Return Color.Red
            Case 22 : Return Color.Black
            Case 23 : Return Color.Black
            Case 24 : Return Color.Black
            Case 25 : Return Color.Black
            Case 26 : Return Color.Black
            Case 27 : Return Color.Black
            Case 28 : Return Color.White
            Case 29 : Return Color.Black
            Case 30 : Return Color.Blue
            Case 31 : Return Color.White
            Case 32 : Return Color.Black
            Case 33 : Return Color.Yellow
            Case 34 : Return Color.Red
            Case 35 : Return Color.Lime
            Case 36 : Return Color.Orange
            Case 37 : Return Color.Blue
            Case 38 : Return Color.Aqua
            Case 39 : Return Color.Magenta
            Case 40 : Return Color.Maroon
            Case 41 : Return Color.White
            Case 42 : Return Color.Black
            Case 43 : Return Color.Black
            Case 44 : Return Color.Blue
            Case 45 : Return Color.Red
            Case 46 : Return Color.Green
            Case 47 : Return SystemColors.Control
            Case 48 : Return Color.Black
            Case 49 : Return Color.Lime
            Case 50 : Return Color.Red
            Case 51 : Return Color.Black
            Case 52 : Return Color.Red
            Case 53 : Return Color.Yellow
            Case 54 : Return Color.Lime
            Case 55 : Return Color.Red
            Case 56 : Return Color.White
            Case 57 : Return Color.Black
            Case 58 : Return Color.Red
            Case 59 : Return Color.Yellow
            Case 60 : Return SystemColors.Info
            Case 61 : Return SystemColors.InfoText
            Case 62 : Return Color.Blue
            Case 63 : Return Color.FromArgb(250, 250, 200)
            Case 64 : Return Color.Black
            Case 65 : Return Color.Khaki
            Case 66 : Return Color.Blue
            Case 67 : Return Color.White
            Case 68 : Return SystemColors.Info
            Case 69 : Return Color.Red
            Case 70 : Return Color.Blue
            Case 71 : Return Color.Black
            Case 72 : Return Color.Lime
            Case 73 : Return Color.Black
            Case 74 : Return Color.White
            Case 75 : Return Color.Black
            Case 76 : Return Color.LightGray
        End Select
    End Function
#End Region

End Class
