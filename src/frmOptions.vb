' Options window that loads the global systemSettings object into check boxes, drop-downs and two
' Telerik grids, and writes the user's choices back when Submit is pressed. ShowForm fills the
' drop-downs, builds the alert-option and sound binding lists, copies each flag into its control
' and then shows the form. BtnSubmit_Click runs ApplySettings, which copies every control back
' into systemSettings, runs refresh routines only for flags whose value changed, and ends with
' SaveSounds. The nested SoundModel and AlertOptionModel classes are grid row models, and the two
' BindingList fields are shared between the fill methods and the apply methods. Alert rows are
' matched by a string id and sound rows by SoundType, so the fill side and the save side must use
' the same ids and enum members. Sound files are limited to .wav both in the browse dialog and
' when they are saved.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Telerik.WinControls.UI

Public Class frmOptions
    ''' <summary>
    ''' Row model for the sounds grid. Each row pairs one sound event with a description and the
    ''' configured file, and raises PropertyChanged so the bound grid redraws a cell when a setter
    ''' changes it.
    ''' </summary>
    Private Class SoundModel
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' CallerMemberName would fill in the property name when called from a setter, but every
        ''' setter here passes the name explicitly, so renaming a property means updating that
        ''' string too.
        ''' </summary>
        Private Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private _SoundType As General.Sounds_Enum
        Public Property SoundType() As General.Sounds_Enum
            Get
                Return Me._SoundType
            End Get
            Set(value As General.Sounds_Enum)
                ' Assigning the same value returns early, so no PropertyChanged event fires and
                ' the grid does not redraw needlessly.
                If Me._SoundType = value Then
                    Return
                End If
                Me._SoundType = value
                Me.NotifyPropertyChanged("SoundType")
            End Set
        End Property

        Private _SoundDescription As String
        Public Property SoundDescription() As String
            Get
                Return Me._SoundDescription
            End Get
            Set(value As String)
                If Me._SoundDescription = value Then
                    Return
                End If
                Me._SoundDescription = value
                Me.NotifyPropertyChanged("SoundDescription")
            End Set
        End Property

        ''' <summary>
        ''' _SoundPath holds only the file name shown in the grid, and _SoundFullPath holds the
        ''' complete path that SaveSounds writes back into systemSettings.
        ''' </summary>
        Private _SoundPath As String
        Private _SoundFullPath As String

        ''' <summary>
        ''' This setter raises no PropertyChanged event. It is normally set through SoundPath, which
        ''' raises the event for the visible column.
        ''' </summary>
        Public Property SoundFullPath() As String
            Get
                Return Me._SoundFullPath
            End Get
            Set(value As String)
                Me._SoundFullPath = value
            End Set
        End Property
        Public Property SoundPath() As String
            Get
                Return Me._SoundPath
            End Get
            Set(value As String)
                ' The incoming value is compared with the stored file name, not with the stored
                ' full path.
                If Me._SoundPath = value Then
                    Return
                End If

                ' The assigned path is split across two fields. For example, "C:\Sounds\alarm.wav"
                ' stores "alarm.wav" for display, and the full string is kept in SoundFullPath for
                ' saving.
                Me._SoundPath = Path.GetFileName(value)
                Me.SoundFullPath = value
                Me.NotifyPropertyChanged("SoundPath")
            End Set
        End Property


    End Class

    ''' <summary>
    ''' Built fresh by FillSounds on each ShowForm, bound to dgrdAlertsSounds, and read row by row
    ''' in SaveSounds. Grid edits land in these SoundModel objects.
    ''' </summary>
    Private SoundsBindingList As BindingList(Of SoundModel)

    ''' <summary>
    ''' Row model for the alert options grid. Each row pairs a display text with a check box value,
    ''' keyed by a string id.
    ''' </summary>
    Private Class AlertOptionModel
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private Sub NotifyPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>
        ''' PrivilegeID is the lookup key used by GetAlertOption, and it must match the literal ids
        ''' passed in FillAlertsOptions.
        ''' </summary>
        Private _PrivilegeID As String
        Public Property PrivilegeID() As String
            Get
                Return Me._PrivilegeID
            End Get
            Set(value As String)
                If Me._PrivilegeID = value Then
                    Return
                End If
                Me._PrivilegeID = value
                Me.NotifyPropertyChanged("PrivilegeID")
            End Set
        End Property


        Private _PrivilegeDesc As String

        Public Property PrivilegeDesc() As String
            Get
                Return Me._PrivilegeDesc
            End Get
            Set(value As String)
                If Me._PrivilegeDesc = value Then
                    Return
                End If
                Me._PrivilegeDesc = value
                Me.NotifyPropertyChanged("PrivilegeDesc")
            End Set
        End Property

        ''' <summary>
        ''' Bound to the check column of dgrdAlertsOptions. GetAlertOption reads it back when
        ''' settings are applied.
        ''' </summary>
        Private _PrivilegeEnabled As Boolean
        Public Property PrivilegeEnabled() As Boolean
            Get
                Return Me._PrivilegeEnabled
            End Get
            Set(value As Boolean)
                If Me._PrivilegeEnabled = value Then
                    Return
                End If
                Me._PrivilegeEnabled = value
                Me.NotifyPropertyChanged("PrivilegeEnabled")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Created in FillAlertsOptions and bound to dgrdAlertsOptions in ShowForm.
    ''' AddAlertOptionToDataTable and GetAlertOption both require it to exist.
    ''' </summary>
    Private AlertsOptionsBindingList As BindingList(Of AlertOptionModel)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Turns off the Aero styling of the Telerik form right after the designer has created the
        ' controls.
        Me.AllowAero = False
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Refreshes every control from systemSettings and shows the form owned by the given window.
    ''' Because of the Visible check at the end, calling it while the form is already open reloads
    ''' the values without showing it again.
    ''' </summary>
    Public Sub ShowForm(owner As IWin32Window)
        Me.FillMinutes()
        Me.FillAlertSeconds()
        ' FillColoringTypes must run before SelectedValue is set further down, because it replaces
        ' the drop-down's data source and would clear any earlier selection.
        Me.FillColoringTypes()
        ' FillAlertsOptions creates the list that is bound to the grid a few lines below, so it
        ' has to come first.
        Me.FillAlertsOptions()
        Me.chkExportVisualSettings.Checked = systemSettings.ExportVisualSettings
        Me.chkShowUnusedScriptsInCurrenciesPolicies.Checked = systemSettings.ShowUnusedScriptsInCurrenciesPolicies
        Me.chkDDEEnabled.Checked = systemSettings.DDEEnabled
        Me.chkReloginWhenSessionExpired.Checked = systemSettings.ReloginWhenSessionExpired
        Me.chkPricesAlert.Checked = systemSettings.EnablePricesAlert
        Me.chkEnableSearch.Checked = systemSettings.SearchEnabled
        Me.chkShowLastNames.Checked = systemSettings.ShowUserLastNames
        Me.chkEnableFSCharting.Checked = systemSettings.EnableFSCharting
        Me.chkBoldOfficesDepartments.Checked = systemSettings.BoldOfficesDepartmentsNodes
        Me.chkReEnableCockpitRules.Checked = systemSettings.ReEnableLiquidationCockpitRules
        Me.chkTopMost.Checked = systemSettings.SetFormAsTopMost
        Me.chkEnableGroupingInLists.Checked = systemSettings.GroupingEnabled
        Me.chkShowMarginLevel.Checked = systemSettings.ShowMarginLevel
        Me.chkShowTotalValues.Checked = systemSettings.ShowTotalValues
        Me.chkShowTime.Checked = systemSettings.ShowTime
        Me.chkShowAssetsValue.Checked = systemSettings.ShowAssetsValue
        Me.chkShowGMTOffset.Checked = systemSettings.ShowGMTOffset
        Me.chkEnablePnlPriceColoring.Checked = systemSettings.EnablePnlPricesColoring
        Me.chkEnableLiveTrxColoring.Checked = systemSettings.EnableLiveTrxColoring
        Me.chkShowCancelAlert.Checked = systemSettings.ShowCancelAlert
        Me.chkWindowsCaptionBars.Checked = systemSettings.WindowsCaptionsBar
        ' The drop-down keys are CStr of the enum values, as built in FillColoringTypes, so the
        ' selection is given as the same string form. IIf evaluates both branches, which is
        ' harmless here since both are constant conversions.
        Me.DropDownColoringType.SelectedValue = IIf(systemSettings.IsBackgroundColoring, CStr(General.ColoringType_Enum.Background), CStr(General.ColoringType_Enum.Font))

        ' Binds the freshly built alert list, so check box edits in the grid go straight into
        ' AlertOptionModel rows until ApplySettings reads them.
        Me.dgrdAlertsOptions.DataSource = AlertsOptionsBindingList
        ' A hidden check box still holds the value loaded above, so ApplySettings writes that same
        ' value back and the setting stays unchanged.
        Me.chkDDEEnabled.Visible = EnableDDEServer
        Me.lblDDEExample.Visible = EnableDDEServer
        ' The relogin option is shown to super-root users, or to anyone when
        ' systemSettings.ShowReloginOption is set.
        Me.chkReloginWhenSessionExpired.Visible = IsSuperRootUser() OrElse systemSettings.ShowReloginOption
        ' These two options are visible only for the Dealer and Department user types. Or is
        ' non-short-circuit here, but both operands are plain comparisons.
        Me.chkPricesAlert.Visible = loggedUserTypeID = General.UsersTypes_Enum.Dealer Or loggedUserTypeID = General.UsersTypes_Enum.Department
        Me.chkShowUnusedScriptsInCurrenciesPolicies.Visible = loggedUserTypeID = General.UsersTypes_Enum.Dealer Or loggedUserTypeID = General.UsersTypes_Enum.Department

        ' The same check box is relabelled depending on CommissionAsPremium, while it still maps
        ' to systemSettings.ShowMarginLevel in both cases.
        If CommissionAsPremium Then
            Me.chkShowMarginLevel.Text = My.Resources.GeneralStrings.ShowValueLevel
        Else
            Me.chkShowMarginLevel.Text = My.Resources.GeneralStrings.ShowMarginLevel
        End If
        ' Sounds are loaded last and rebuild their list on every call, so paths edited but
        ' cancelled last time are reset from systemSettings.
        Me.FillSounds()

        If Not Visible Then
            Show(owner)
        End If
    End Sub

    ''' <summary>
    ''' Builds one SoundModel row per sound event from the matching systemSettings path and binds
    ''' the rows to the sounds grid. Setting SoundPath also fills SoundFullPath, so rows start with
    ''' their full stored path.
    ''' </summary>
    Private Sub FillSounds()
        Try
            ' Each SoundType listed here has a matching Case in SaveSounds. A new sound event
            ' needs an entry in both places, or its edits will not be saved.
            SoundsBindingList = New BindingList(Of SoundModel)() From {
                New SoundModel() With {.SoundType = General.Sounds_Enum.TakeOff, .SoundDescription = My.Resources.GeneralStrings.TakeOff, .SoundPath = systemSettings.TakeOffSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.Land, .SoundDescription = My.Resources.GeneralStrings.Land, .SoundPath = systemSettings.LandSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.NewMoney, .SoundDescription = My.Resources.GeneralStrings.NewMoney, .SoundPath = systemSettings.NewMoneySoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.DeleteMoney, .SoundDescription = My.Resources.GeneralStrings.DeleteMoney, .SoundPath = systemSettings.DeleteMoneySoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.UpdateMoney, .SoundDescription = My.Resources.GeneralStrings.UpdateMoney, .SoundPath = systemSettings.UpdateMoneySoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.LiveNew, .SoundDescription = My.Resources.GeneralStrings.LiveNew, .SoundPath = systemSettings.LiveNewSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.LiveUpdate, .SoundDescription = My.Resources.GeneralStrings.LiveUpdate, .SoundPath = systemSettings.LiveUpdateSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.LiveDelete, .SoundDescription = My.Resources.GeneralStrings.LiveDelete, .SoundPath = systemSettings.LiveDeleteSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.NewScript, .SoundDescription = My.Resources.GeneralStrings.NewScript, .SoundPath = systemSettings.NewScriptSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.DeleteScript, .SoundDescription = My.Resources.GeneralStrings.DeleteScript, .SoundPath = systemSettings.DeleteScriptSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.UpdateScript, .SoundDescription = My.Resources.GeneralStrings.UpdateScript, .SoundPath = systemSettings.UpdateScriptSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.NewPolicyAmountUnit, .SoundDescription = My.Resources.GeneralStrings.NewPolicyAmountUnit, .SoundPath = systemSettings.NewPolicyAmountUnitSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.UpdatePolicy, .SoundDescription = My.Resources.GeneralStrings.UpdatePolicy, .SoundPath = systemSettings.UpdatePolicySoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.DeletePolicy, .SoundDescription = My.Resources.GeneralStrings.DeletePolicy, .SoundPath = systemSettings.DeletePolicySoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.CreateUser, .SoundDescription = My.Resources.GeneralStrings.CreateUser, .SoundPath = systemSettings.CreateUserSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.UpdateUser, .SoundDescription = My.Resources.GeneralStrings.UpdateUser, .SoundPath = systemSettings.UpdateUserSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.SelectUser, .SoundDescription = My.Resources.GeneralStrings.SelectUser, .SoundPath = systemSettings.SelectUserSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.AddDeal, .SoundDescription = My.Resources.GeneralStrings.AddDeal, .SoundPath = systemSettings.AddDealSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.CloseDeal, .SoundDescription = My.Resources.GeneralStrings.CloseDeal, .SoundPath = systemSettings.CloseDealSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.AddEntrySLTP, .SoundDescription = My.Resources.GeneralStrings.AddEntrySLTP, .SoundPath = systemSettings.AddEntrySLTPSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.UpdateDealEntrySLTP, .SoundDescription = My.Resources.GeneralStrings.UpdateDealEntrySLTP, .SoundPath = systemSettings.UpdateDealEntrySLTPSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.DeleteEntry, .SoundDescription = My.Resources.GeneralStrings.DeleteEntry, .SoundPath = systemSettings.DeleteEntrySoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.NewsReceived, .SoundDescription = My.Resources.GeneralStrings.NewsReceived, .SoundPath = systemSettings.NewsReceivedSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.Failed, .SoundDescription = My.Resources.GeneralStrings.Failed, .SoundPath = systemSettings.FailedSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.Popup, .SoundDescription = My.Resources.GeneralStrings.Popup, .SoundPath = systemSettings.PopupSoundPath},
                New SoundModel() With {.SoundType = General.Sounds_Enum.MarginCall, .SoundDescription = My.Resources.GeneralStrings.MarginCall, .SoundPath = systemSettings.MarginCallSoundPath}
            }
            ' The grid is rebound to the new list, replacing the one from any earlier ShowForm
            ' call.
            dgrdAlertsSounds.DataSource = SoundsBindingList
        Catch ex As Exception
            ' A failure is logged under the current method's name and not rethrown, so the form
            ' still opens, possibly with no sound rows.
            AddLog(String.Format("{0}", System.Reflection.MethodBase.GetCurrentMethod().Name), General.LogType_Enum._Error, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without calling ApplySettings, so control changes never reach systemSettings.
    ''' ShowForm reloads every control from the settings next time.
    ''' </summary>
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the controls to the in-memory systemSettings first and only then calls
    ''' SaveSystemSettings, so the saved state includes this dialog's changes.
    ''' </summary>
    Private Sub BtnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Me.ApplySettings()
        SaveSystemSettings("")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every control back into systemSettings, then runs the refresh routines whose inputs
    ''' changed, and ends by storing the sound paths. The old values of the flags that need a
    ''' refresh are captured before anything is overwritten, because the change checks below compare
    ''' against them.
    ''' </summary>
    Public Sub ApplySettings()
        Dim isBackgroundColoring As Boolean = systemSettings.IsBackgroundColoring
        Dim EnablePnlPricesColoring As Boolean = systemSettings.EnablePnlPricesColoring
        Dim EnableLiveTrxColoring As Boolean = systemSettings.EnableLiveTrxColoring
        Dim currentSearchEnabledStatus As Boolean = systemSettings.SearchEnabled
        Dim currentGroupingEnabledStatus As Boolean = systemSettings.GroupingEnabled
        Dim currentShowLastNamesInTree As Boolean = systemSettings.ShowUserLastNames
        Dim currentBoldOfficesDepartmentsNodesInTree As Boolean = systemSettings.BoldOfficesDepartmentsNodes
        Dim currentTopMostForm As Boolean = systemSettings.SetFormAsTopMost
        Dim EnableFSCharting As Boolean = systemSettings.EnableFSCharting

        systemSettings.SearchEnabled = Me.chkEnableSearch.Checked
        systemSettings.DDEEnabled = Me.chkDDEEnabled.Checked
        systemSettings.ReloginWhenSessionExpired = Me.chkReloginWhenSessionExpired.Checked
        systemSettings.EnablePricesAlert = Me.chkPricesAlert.Checked
        systemSettings.ShowUserLastNames = chkShowLastNames.Checked
        systemSettings.EnableFSCharting = chkEnableFSCharting.Checked
        systemSettings.BoldOfficesDepartmentsNodes = chkBoldOfficesDepartments.Checked
        systemSettings.ReEnableLiquidationCockpitRules = chkReEnableCockpitRules.Checked
        systemSettings.SetFormAsTopMost = chkTopMost.Checked
        systemSettings.ExportVisualSettings = chkExportVisualSettings.Checked
        systemSettings.ShowUnusedScriptsInCurrenciesPolicies = chkShowUnusedScriptsInCurrenciesPolicies.Checked
        systemSettings.GroupingEnabled = chkEnableGroupingInLists.Checked
        systemSettings.ShowMarginLevel = chkShowMarginLevel.Checked
        systemSettings.ShowTotalValues = chkShowTotalValues.Checked
        systemSettings.ShowTime = chkShowTime.Checked
        systemSettings.ShowAssetsValue = chkShowAssetsValue.Checked
        systemSettings.ShowGMTOffset = chkShowGMTOffset.Checked
        systemSettings.EnablePnlPricesColoring = chkEnablePnlPriceColoring.Checked
        systemSettings.EnableLiveTrxColoring = chkEnableLiveTrxColoring.Checked
        systemSettings.ShowCancelAlert = chkShowCancelAlert.Checked
        systemSettings.WindowsCaptionsBar = chkWindowsCaptionBars.Checked
        ' SelectedValue is a string key from FillColoringTypes and is compared with the Background
        ' member. With no selection, the result is False, which means font coloring.
        systemSettings.IsBackgroundColoring = If(DropDownColoringType.SelectedValue IsNot Nothing AndAlso DropDownColoringType.SelectedValue = General.ColoringType_Enum.Background, True, False)

        ' The "Never" item is not numeric, so it maps to 0, which FillMinutes turns back into
        ' "Never". For example, choosing 15 stores 15, and the next FillMinutes shows "15".
        If IsNumeric(Me.DropDownMinutes.Text) Then
            systemSettings.lockAfterMins = Val(Me.DropDownMinutes.Text)
        Else
            systemSettings.lockAfterMins = 0
        End If

        ' Val returns 0 for text that does not start with a number, so an empty or invalid entry
        ' stores 0 seconds.
        systemSettings.hideAlertAfterSeconds = Val(Me.dropDownHideAlert.Text)
        ' Each alert flag comes from the grid row with the same id used in FillAlertsOptions. If
        ' no row is found, the current setting is passed through unchanged.
        systemSettings.showAlertWhenUserTakeOff = Me.GetAlertOption("takeOffAlert", systemSettings.showAlertWhenUserTakeOff)
        systemSettings.showAlertWhenUserLand = Me.GetAlertOption("landAlert", systemSettings.showAlertWhenUserLand)
        systemSettings.showAlertWhenEntryOrderHit = Me.GetAlertOption("entryOrderHitAlert", systemSettings.showAlertWhenEntryOrderHit)
        systemSettings.showAlertWhenSLTPOrderHit = Me.GetAlertOption("SLTPOrderHitAlert", systemSettings.showAlertWhenSLTPOrderHit)
        systemSettings.showAlertWhenUserLiquidated = Me.GetAlertOption("userLiquidatedAlert", systemSettings.showAlertWhenUserLiquidated)
        systemSettings.showAlertWhenMargincallReachedUnreached = Me.GetAlertOption("marginCallAlert", systemSettings.showAlertWhenMargincallReachedUnreached)

        ' The list-wide search, grouping, coloring and tree refreshes run only when their flag
        ' actually changed, so a Submit with no changes does not rebuild those views.
        If currentSearchEnabledStatus <> systemSettings.SearchEnabled Then
            ApplyListsSearch(systemSettings.SearchEnabled)
        End If
        If currentGroupingEnabledStatus <> systemSettings.GroupingEnabled Then
            ApplyListsGrouping(systemSettings.GroupingEnabled)
        End If
        ' Either a change of coloring mode or of the P&L coloring flag resets the row styles,
        ' since both feed the same styling.
        If isBackgroundColoring <> systemSettings.IsBackgroundColoring Or EnablePnlPricesColoring <> systemSettings.EnablePnlPricesColoring Then
            ResetRowsStyles()
        End If
        If EnableLiveTrxColoring <> systemSettings.EnableLiveTrxColoring Then

            ResetLiveTrxRowsStyles()
        End If
        ' The accounts tree is refilled when the last-name display or the bold office/department
        ' nodes option changes, as both affect how tree nodes are drawn.
        If currentShowLastNamesInTree <> systemSettings.ShowUserLastNames Or currentBoldOfficesDepartmentsNodesInTree <> systemSettings.BoldOfficesDepartmentsNodes Then
            frmNavigator.FillAccountsTree()
        End If

        ' Enabling FS charting starts the scheduled task only when a user with an id above 0 is
        ' selected. Disabling it always stops the task.
        If EnableFSCharting <> systemSettings.EnableFSCharting Then
            If systemSettings.EnableFSCharting = True Then
                If vSelectedUser IsNot Nothing AndAlso vSelectedUser.UserId > 0 Then
                    frmMDI.StartFSChartScheduledTask()
                End If
            Else
                frmMDI.StopFSChartScheduledTask()
            End If

        End If
        ' These three run on every apply, whatever changed. InitializeLockTimer comes after
        ' lockAfterMins was set above, so the timer uses the new value.
        ApplyStatusLabels()
        ApplyWindowsCaptionVisiblity()
        frmMDI.InitializeLockTimer()

        ' Sound paths are stored last. A failure inside SaveSounds is logged there and does not
        ' undo the settings already written.
        Me.SaveSounds()
    End Sub

    ''' <summary>
    ''' Writes each sound row's full path into its systemSettings property, but only for files
    ''' ending in .wav. Rows with other or empty paths leave the stored setting as it was.
    ''' </summary>
    Private Sub SaveSounds()
        Try
            For index = 0 To Me.SoundsBindingList.Count - 1

                Dim itemSound As SoundModel = Me.SoundsBindingList(index)
                ' The extension check ignores case, so "alarm.WAV" is accepted and "beep.mp3" is
                ' skipped. A row with no path yields no extension and is skipped too.
                If String.Equals(Path.GetExtension(itemSound.SoundFullPath), ".wav", StringComparison.OrdinalIgnoreCase) Then
                    ' SoundType chooses which systemSettings property receives the path. A type
                    ' without a Case here is silently ignored.
                    Select Case itemSound.SoundType
                    Case General.Sounds_Enum.TakeOff
                        ' The property is assigned only when the path differs from the stored one.
                        If itemSound.SoundFullPath <> systemSettings.TakeOffSoundPath Then
                            systemSettings.TakeOffSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.Land
                        If itemSound.SoundFullPath <> systemSettings.LandSoundPath Then
                            systemSettings.LandSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.NewMoney
                        If itemSound.SoundFullPath <> systemSettings.NewMoneySoundPath Then
                            systemSettings.NewMoneySoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.DeleteMoney
                        If itemSound.SoundFullPath <> systemSettings.DeleteMoneySoundPath Then
                            systemSettings.DeleteMoneySoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.UpdateMoney
                        If itemSound.SoundFullPath <> systemSettings.UpdateMoneySoundPath Then
                            systemSettings.UpdateMoneySoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.LiveNew
                        If itemSound.SoundFullPath <> systemSettings.LiveNewSoundPath Then
                            systemSettings.LiveNewSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.LiveUpdate
                        If itemSound.SoundFullPath <> systemSettings.LiveUpdateSoundPath Then
                            systemSettings.LiveUpdateSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.LiveDelete
                        If itemSound.SoundFullPath <> systemSettings.LiveDeleteSoundPath Then
                            systemSettings.LiveDeleteSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.NewScript
                        If itemSound.SoundFullPath <> systemSettings.NewScriptSoundPath Then
                            systemSettings.NewScriptSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.DeleteScript
                        If itemSound.SoundFullPath <> systemSettings.DeleteScriptSoundPath Then
                            systemSettings.DeleteScriptSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.UpdateScript
                        If itemSound.SoundFullPath <> systemSettings.UpdateScriptSoundPath Then
                            systemSettings.UpdateScriptSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.NewPolicyAmountUnit
                        If itemSound.SoundFullPath <> systemSettings.NewPolicyAmountUnitSoundPath Then
                            systemSettings.NewPolicyAmountUnitSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.UpdatePolicy
                        If itemSound.SoundFullPath <> systemSettings.UpdatePolicySoundPath Then
                            systemSettings.UpdatePolicySoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.DeletePolicy
                        If itemSound.SoundFullPath <> systemSettings.DeletePolicySoundPath Then
                            systemSettings.DeletePolicySoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.CreateUser
                        If itemSound.SoundFullPath <> systemSettings.CreateUserSoundPath Then
                            systemSettings.CreateUserSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.UpdateUser
                        If itemSound.SoundFullPath <> systemSettings.UpdateUserSoundPath Then
                            systemSettings.UpdateUserSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.SelectUser
                        If itemSound.SoundFullPath <> systemSettings.SelectUserSoundPath Then
                            systemSettings.SelectUserSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.AddDeal
                        If itemSound.SoundFullPath <> systemSettings.AddDealSoundPath Then
                            systemSettings.AddDealSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.CloseDeal
                        If itemSound.SoundFullPath <> systemSettings.CloseDealSoundPath Then
                            systemSettings.CloseDealSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.AddEntrySLTP
                        If itemSound.SoundFullPath <> systemSettings.AddEntrySLTPSoundPath Then
                            systemSettings.AddEntrySLTPSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.UpdateDealEntrySLTP
                        If itemSound.SoundFullPath <> systemSettings.UpdateDealEntrySLTPSoundPath Then
                            systemSettings.UpdateDealEntrySLTPSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.DeleteEntry
                        If itemSound.SoundFullPath <> systemSettings.DeleteEntrySoundPath Then
                            systemSettings.DeleteEntrySoundPath = itemSound.SoundFullPath
                        End If

                    Case General.Sounds_Enum.NewsReceived
                        If itemSound.SoundFullPath <> systemSettings.NewsReceivedSoundPath Then
                            systemSettings.NewsReceivedSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.MarginCall
                        If itemSound.SoundFullPath <> systemSettings.MarginCallSoundPath Then
                            systemSettings.MarginCallSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.Failed
                        If itemSound.SoundFullPath <> systemSettings.FailedSoundPath Then
                            systemSettings.FailedSoundPath = itemSound.SoundFullPath
                        End If
                    Case General.Sounds_Enum.Popup
                        If itemSound.SoundFullPath <> systemSettings.PopupSoundPath Then
                            systemSettings.PopupSoundPath = itemSound.SoundFullPath
                        End If
                    End Select
                End If
            Next
        Catch ex As Exception
            ' Any exception stops the loop, so rows after the failing one are not saved, and the
            ' error is only logged.
            AddLog(String.Format("{0}", System.Reflection.MethodBase.GetCurrentMethod().Name), General.LogType_Enum._Error, ex)

        End Try
    End Sub


    ''' <summary>
    ''' Fills the coloring drop-down from a dictionary whose keys are CStr of each ColoringType_Enum
    ''' member and whose values are their descriptions. Keys are what ShowForm selects and what
    ''' ApplySettings compares.
    ''' </summary>
    Public Sub FillColoringTypes()
        ' The old data source is cleared before the member names change and a new source is bound,
        ' so the bindings are not applied to the previous list.
        Me.DropDownColoringType.DataSource = Nothing
        Dim typeSource As New Dictionary(Of String, String)
        typeSource.Add(CStr(General.ColoringType_Enum.Background), GetEnumDescription(General.ColoringType_Enum.Background, True))
        typeSource.Add(CStr(General.ColoringType_Enum.Font), GetEnumDescription(General.ColoringType_Enum.Font, True))

        ' A BindingSource over a Dictionary exposes KeyValuePair items, which is why the members
        ' are named "Key" and "Value".
        DropDownColoringType.DisplayMember = "Value"
        DropDownColoringType.ValueMember = "Key"
        Me.DropDownColoringType.DataSource = New BindingSource(typeSource, Nothing)
        ' This only drops the local reference. The BindingSource still holds the dictionary.
        typeSource = Nothing
    End Sub
    ''' <summary>
    ''' Fills the auto-lock drop-down with a "Never" entry followed by 1 to 59 minutes, then shows
    ''' the current setting. Values of 0 or less, or missing settings, display as "Never".
    ''' </summary>
    Public Sub FillMinutes()
        Me.DropDownMinutes.Items.Clear()
        Me.DropDownMinutes.Items.Add(My.Resources.GeneralStrings.Never)
        For index = 1 To 59
            Me.DropDownMinutes.Items.Add(index)
        Next

        If systemSettings IsNot Nothing Then
            If systemSettings.lockAfterMins > 0 Then
                Me.DropDownMinutes.Text = systemSettings.lockAfterMins
            Else
                Me.DropDownMinutes.Text = My.Resources.GeneralStrings.Never
            End If
        Else
            Me.DropDownMinutes.Text = My.Resources.GeneralStrings.Never
        End If
    End Sub

    ''' <summary>
    ''' Fills the alert hide-time drop-down with 1 to 60 seconds. The current hideAlertAfterSeconds
    ''' is set as text, so it appears even if it is not one of those items.
    ''' </summary>
    Public Sub FillAlertSeconds()
        Me.dropDownHideAlert.Items.Clear()
        For index = 1 To 60
            Me.dropDownHideAlert.Items.Add(index)
        Next
        ' With no systemSettings the text is left as it was, and ApplySettings will read whatever
        ' is shown.
        If systemSettings IsNot Nothing Then
            Me.dropDownHideAlert.Text = systemSettings.hideAlertAfterSeconds
        End If

    End Sub

    Private Sub btnChangeFont_Click(sender As Object, e As EventArgs) Handles btnChangeFont.Click
        frmFontSettings.ShowForm(frmMDI, FrmMarketWatch.dgrdSymbols, My.Resources.GeneralStrings.AllForms)
    End Sub

    ''' <summary>
    ''' Rebuilds the alert options list from systemSettings. The string ids given here are the keys
    ''' GetAlertOption searches for, so they must stay identical on both sides. With no
    ''' systemSettings, the previous list is kept.
    ''' </summary>
    Public Sub FillAlertsOptions()
        If systemSettings IsNot Nothing Then
            AlertsOptionsBindingList = New BindingList(Of AlertOptionModel)()
            Me.AddAlertOptionToDataTable(My.Resources.GeneralStrings.ShowAlertWhenUserTakeOff, "takeOffAlert", systemSettings.showAlertWhenUserTakeOff)
            Me.AddAlertOptionToDataTable(My.Resources.GeneralStrings.ShowAlertWhenUserLand, "landAlert", systemSettings.showAlertWhenUserLand)
            Me.AddAlertOptionToDataTable(My.Resources.GeneralStrings.ShowAlertWhenEntryOrderHit, "entryOrderHitAlert", systemSettings.showAlertWhenEntryOrderHit)
            Me.AddAlertOptionToDataTable(My.Resources.GeneralStrings.ShowAlertWhenSLTPOrderHit, "SLTPOrderHitAlert", systemSettings.showAlertWhenSLTPOrderHit)
            Me.AddAlertOptionToDataTable(My.Resources.GeneralStrings.ShowAlertWhenUserLiquidation, "userLiquidatedAlert", systemSettings.showAlertWhenUserLiquidated)
            Me.AddAlertOptionToDataTable(My.Resources.GeneralStrings.ShowAlertWhenMarginCallReachedUnreached, "marginCallAlert", systemSettings.showAlertWhenMargincallReachedUnreached)
        End If
    End Sub

    ''' <summary>
    ''' Appends one row to the current alert list, so FillAlertsOptions must have created the list
    ''' before this is called.
    ''' </summary>
    Public Sub AddAlertOptionToDataTable(PrivilegeName As String, PrivilegeID As String, Enabled As Boolean)
        AlertsOptionsBindingList.Add(New AlertOptionModel() With {.PrivilegeID = PrivilegeID, .PrivilegeDesc = PrivilegeName, .PrivilegeEnabled = Enabled})
    End Sub

    ''' <summary>
    ''' Returns the check value of the first alert row whose id equals PrivID, or initialValue when
    ''' no row has that id. For example, GetAlertOption("landAlert", True) returns False if the user
    ''' unticked the land row.
    ''' </summary>
    Private Function GetAlertOption(PrivID As String, initialValue As Boolean) As Boolean
        Dim val As Boolean = initialValue
        Dim CurrentPrivItem As AlertOptionModel = AlertsOptionsBindingList.Where(Function(x) x.PrivilegeID = PrivID).FirstOrDefault

        If CurrentPrivItem IsNot Nothing Then
            val = CurrentPrivItem.PrivilegeEnabled

        End If

        Return val
    End Function

    ''' <summary>
    ''' These two menu items make the same call and differ only in the second argument passed to
    ''' ApplyListsAutoSizeColumnsFilling.
    ''' </summary>
    Private Sub RadMenuItemEnableAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemEnableAutoArrange.Click
        ApplyListsAutoSizeColumnsFilling(True, True)
    End Sub

    Private Sub RadMenuItemDisableAutoArrange_Click(sender As Object, e As EventArgs) Handles RadMenuItemDisableAutoArrange.Click
        ApplyListsAutoSizeColumnsFilling(True, False)
    End Sub
    ''' <summary>
    ''' Runs whenever a cell editor opens in the sounds grid. Only browse editors are configured:
    ''' they become an open-file dialog limited to .wav files.
    ''' </summary>
    Private Sub dgrdAlertsSounds_CellEditorInitialized(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles dgrdAlertsSounds.CellEditorInitialized
        Try
            Dim elementBrowse As GridBrowseEditor = TryCast(e.ActiveEditor, GridBrowseEditor)
            If elementBrowse IsNot Nothing Then
                Dim browseEditor As RadBrowseEditorElement = CType(elementBrowse.EditorElement, RadBrowseEditorElement)
                browseEditor.DialogType = BrowseEditorDialogType.OpenFileDialog
                Dim dialog As OpenFileDialog = CType(browseEditor.BrowseDialog, OpenFileDialog)
                dialog.Filter = "WAV files (.wav)|*.wav"
                dialog.DefaultExt = ".wav"
                ' The editor element can be reused for later edits, so the handler is removed
                ' before it is added. This keeps it attached exactly once, and removing a handler
                ' that was never attached does nothing.
                RemoveHandler browseEditor.DialogClosed, AddressOf Me.element_DialogClosed
                AddHandler browseEditor.DialogClosed, AddressOf Me.element_DialogClosed
            End If
        Catch ex As Exception
            AddLog(String.Format("{0}", System.Reflection.MethodBase.GetCurrentMethod().Name), General.LogType_Enum._Error, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Warns when the dialog is closed with OK on a file that is not .wav. The selection is not
    ''' undone here. Instead, SaveSounds later skips such rows, so the old setting is kept.
    ''' </summary>
    Private Sub element_DialogClosed(ByVal sender As Object, ByVal e As DialogClosedEventArgs)
        Try
            If e.DialogResult = DialogResult.OK Then
                ' The file name is read from the dialog that raised the event, and its extension
                ' is lower-cased so ".WAV" passes.
                If Path.GetExtension(DirectCast(DirectCast(sender, RadBrowseEditorElement).BrowseDialog, OpenFileDialog).FileName).ToLower() <> ".wav" Then
                    SetNote(lblNote, My.Resources.GeneralStrings.FileTypeNotAllowed, False)
                End If
            End If
        Catch ex As Exception
            AddLog(String.Format("{0}", System.Reflection.MethodBase.GetCurrentMethod().Name), General.LogType_Enum._Error, ex)
        End Try

    End Sub
End Class
