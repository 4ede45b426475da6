' Builds the main form's runtime state when it loads, and decides what happens when it closes.
' OnLoad runs in a fixed order. It styles the tabs and labels, sets logging, and creates the host,
' printer and LLRP controls, attaching the form's handlers to each. It then creates the shift and
' tag managers and two validators, and finally hands InitializationWorker to a helper.
' OnFormClosing and OnClosed rely on the fields OnLoad assigned, and OnClosed gathers the three
' controls into one ThreadManager array for a single shutdown call.
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' This forwards the form and its event args first, before any of the form's own setup
        ' runs.
        Holders.DefaultSlot087.Invoke(Me, e)
        Holders.InternalHolder041.Invoke()
        ' The stored integer is cast to DevExpress's DefaultBoolean. Throughout, a stored integer
        ' compared with "<> 0" is the usual way a Boolean argument is produced.
        Holders.InstanceHolder1082.Apply(Me.DetailTabControl, CType(Holders.ResourceBlob.ReadInt(3552), DevExpress.Utils.DefaultBoolean))
        Holders.InstanceHolder25.Apply(Me)
        ' lblVersion gets a string made by combining a stored format string with a value drawn
        ' from ApplicationLifetime.Instance through a chain of three helpers.
        Holders.SharedHolder060.Apply(Me.lblVersion, Holders.InternalHolder014.Invoke(Holders.ResourceStrings.ReadString(4193), Holders.TextHolder.Apply(Holders.InfoHolder.Apply(Holders.SharedSlot006.Apply(Holders.ApplicationLifetime.Instance)))))

        Dim element As DevExpress.Skins.SkinElement
        Dim skin As DevExpress.Skins.Skin = Holders.SelfHolder003.Invoke(Holders.SharedSlot021.Apply(Holders.SelfHolder056.Invoke()))
        element = Holders.SelfHolder105.Apply(skin, DevExpress.Skins.TabSkins.SkinTabHeader)
        Holders.SharedHolder012.Apply(Holders.StaticHolder105.Apply(element), Holders.ResourceBlob.ReadInt(3556))
        Holders.InstanceHolder052.Apply(Holders.StaticHolder105.Apply(element), Holders.ResourceBlob.ReadInt(3560))
        Holders.StaticHolder100.Apply(Me.MainTabControl)

        Holders.InternalHolder003.Invoke()
        ' The stored integer is cast straight to RenleTro's LogLevel, so it must be a value that
        ' enum accepts.
        Holders.InstanceHolder107.Invoke(Holders.LogLevelHolder.Invoke(CType(Holders.ResourceBlob.ReadInt(3564), RenleTro.Logger.LogLevel)))
        Me._palletGroup = Holders.InternalHolder009.Invoke(Holders.ResourceBlob.ReadInt(3568), TimeSpan.MinValue)

        Holders.SharedHolder060.Apply(Me.lblCurGoodTags, Holders.ResourceStrings.ReadString(4196))
        Holders.SharedHolder030.Apply(Me.BusyPanel, Holders.ResourceBlob.ReadInt(3572) <> 0)
        Holders.SharedHolder060.Apply(Me.FooterLabelThree, "")

        ' The host control is only created when this configuration check returns False. Otherwise
        ' _hostControl stays Nothing, which OnClosed tests for before detaching handlers.
        If (Not Holders.SelfHolder011.Apply(Holders.SingletonHolder033.Invoke())) Then
            Me._hostControl = Holders.InternalHolder027.Invoke(Holders.InstanceHolder12.Apply(Holders.SingletonHolder033.Invoke()), Holders.HostPortReader.Apply(Holders.SingletonHolder033.Invoke()), Holders.InstanceHolder1342.Apply(Holders.SingletonHolder033.Invoke()))

            Holders.SingletonHolder138.Apply(Me._hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HandleConnectionStatusChanged))

            Holders.SharedHolder041.Apply(Me._hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.TagObservationSentDelegate(AddressOf Me.HandleTagObservationSent))

            Holders.SharedHolder081.Apply(Me._hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.TagObservationStoredDelegate(AddressOf Me.HandleTagObservationStored))

            ' All three handlers are attached before this call. The same helper is applied to the
            ' printer and LLRP controls only after their handlers are in place.
            Holders.SingletonHolder096.Apply(Me._hostControl)

            Holders.SelfHolder141.Apply(Me._hostControl, Holders.ResourceBlob.ReadInt(3576) <> 0, Holders.ResourceBlob.ReadInt(3580) <> 0, Holders.ResourceBlob.ReadInt(3584) <> 0)

            ' UpdateHostStatus runs once the host control exists and its status handler is
            ' attached.
            Me.UpdateHostStatus()
        End If

        ' The ZebraConfig is built from two configuration values and a stored flag. It is the only
        ' input to the printer control created next.
        Dim config As ZebraConfig = Holders.DefaultSlot004.Invoke(Holders.InstanceHolder047.Apply(Holders.SingletonHolder033.Invoke()), Holders.SharedSlot034.Apply(Holders.SingletonHolder033.Invoke()), Holders.ResourceBlob.ReadInt(3588) <> 0)

        Me._printerControl = Holders.InstanceHolder092.Invoke(config)

        Holders.InstanceHolder048.Apply(Me._printerControl, New PrinterControl.ConnectionStatusChangedDelegate(AddressOf Me.OnConnectionStatusChanged))

        Holders.InstanceHolder26.Apply(Me._printerControl, New PrinterControl.LabelPrintedDelegate(AddressOf Me.OnLabelPrinted))

        Holders.SharedSlot058.Apply(Me._printerControl, New PrinterControl.PrintQueueEmptyDelegate(AddressOf Me.OnPrinterUnavailable))

        Holders.StatusChangeHolder.Apply(Me._printerControl, New PrinterControl.StatusChangeDelegate(AddressOf Me.OnPrinterStateChanged))

        Holders.SingletonHolder096.Apply(Me._printerControl)
        Holders.SharedSlot103.Apply(Me.PrintProgressBar, Holders.ResourceBlob.ReadInt(3592))

        Holders.InstanceHolder1132.Apply(Holders.SelfHolder090.Apply(Me.PrintProgressBar), Holders.ResourceBlob.ReadInt(3596))

        Holders.SharedHolder060.Apply(Me.ProgressCaptionLabel, Holders.ResourceStrings.ReadString(4199))

        ' RefreshStatus is called after the printer control and its four handlers are set up, and
        ' after the progress bar is configured.
        Me.RefreshStatus()

        Me._llrpControl = Holders.StaticHolder007.Invoke(Holders.InstanceHolder114.Apply(Holders.SingletonHolder033.Invoke()))

        ' LlrpStopper is applied to the new LLRP control before it is configured with a stored
        ' integer and two configuration values.
        Holders.LlrpStopper.Apply(Me._llrpControl)

        Holders.SharedSlot080.Apply(Me._llrpControl, Holders.ResourceBlob.ReadInt(3600), Holders.SharedSlot039.Apply(Holders.SingletonHolder033.Invoke()), Holders.InstanceHolder1152.Apply(Holders.SingletonHolder033.Invoke()))

        Holders.SharedSlot042.Apply(Me._llrpControl, New LLRPControl.ConnectionStatusChangedDelegate(AddressOf Me.ApplyConnectionState))

        Holders.SelfHolder143.Apply(Me._llrpControl, New LLRPControl.InventoryTagReadDelegate(AddressOf Me.OnInventoryTagRead))

        Holders.SingletonHolder096.Apply(Me._llrpControl)

        Me._shiftManager = Holders.StaticHolder035.Invoke(Holders.InstanceHolder081.Apply(Holders.SingletonHolder033.Invoke()), Holders.SharedHolder038.Apply(Holders.SingletonHolder033.Invoke()), Holders.SharedHolder008.Apply(Holders.SingletonHolder033.Invoke()))

        Holders.SelfHolder047.Apply(Me._shiftManager, New ShiftManager.OnShiftChangeDelegate(AddressOf Me.ApplyShiftChange))

        ' The tag manager is built from _shiftManager, so the shift manager must be created first.
        Me._tagManager = Holders.DefaultSlot065.Invoke(Me._shiftManager)

        Me.UpdateShiftDisplay()

        ' Two separate validators are created. The first covers BarcodeTextBox and CopiesTextBox
        ' and reports through UpdateButtonState. The second covers the portal fields and reports
        ' through SetControlEnabled.
        Me._formValidator = Holders.SingletonHolder040.Invoke()

        Holders.InstanceHolder057.Apply(Me._formValidator, New RenleTro.Windows.Forms.FormValidator.ControlValidatedDelegate(AddressOf Me.UpdateButtonState))

        Holders.SharedHolder086.Apply(Me._formValidator, Me.BarcodeTextBox, Nothing, New RenleTro.Windows.Forms.FormValidator.CustomValidator(AddressOf Me.ValidateItemNum), Holders.ResourceBlob.ReadInt(3604) <> 0)

        ' The numeric field is registered with three stored integers and two stored flags. The
        ' second validator registers txtPortalQuantity with the same shape of arguments.
        Holders.SingletonHolder046.Apply(Me._formValidator, Me.CopiesTextBox, _
            Holders.ResourceBlob.ReadInt(3608), _
            Holders.ResourceBlob.ReadInt(3612), _
            Holders.ResourceBlob.ReadInt(3616), _
            Holders.ResourceBlob.ReadInt(3620) <> 0, _
            Holders.ResourceBlob.ReadInt(3624) <> 0)

        Me._formValidator2 = Holders.SingletonHolder040.Invoke()

        Holders.InstanceHolder057.Apply(Me._formValidator2, New RenleTro.Windows.Forms.FormValidator.ControlValidatedDelegate(AddressOf Me.SetControlEnabled))

        Holders.SharedHolder086.Apply(Me._formValidator2, Me.ExpectedItemNumberTextBox, Nothing, New RenleTro.Windows.Forms.FormValidator.CustomValidator(AddressOf Me.ValidatePortalItemNum), Holders.ResourceBlob.ReadInt(3628) <> 0)

        Holders.SingletonHolder046.Apply(Me._formValidator2, Me.txtPortalQuantity, _
            Holders.ResourceBlob.ReadInt(3632), _
            Holders.ResourceBlob.ReadInt(3636), _
            Holders.ResourceBlob.ReadInt(3640), _
            Holders.ResourceBlob.ReadInt(3644) <> 0, _
            Holders.ResourceBlob.ReadInt(3648) <> 0)

        ' This configuration check decides how PalletReportIdTextBox is handled. When it returns
        ' True, the box gets one stored read-only flag and is registered with the second
        ' validator. When it returns False, the box gets a different stored flag and an empty
        ' string through another helper.
        If (Holders.StaticHolder091.Apply(Holders.SingletonHolder033.Invoke())) Then
            Holders.ReadOnlyToggler.Apply(Me.PalletReportIdTextBox, Holders.ResourceBlob.ReadInt(3652) <> 0)

            Holders.SharedHolder089.Apply(Me._formValidator2, Me.PalletReportIdTextBox, "")
        Else
            Holders.ReadOnlyToggler.Apply(Me.PalletReportIdTextBox, Holders.ResourceBlob.ReadInt(3656) <> 0)

            Holders.SharedHolder078.Apply(Me.PalletReportIdTextBox, "")
        End If

        Holders.InstanceHolder63.Apply(Me.RfidScanTimeoutTimer, Holders.ResourceBlob.ReadInt(3660))

        ' InitializationWorker is handed off last, after every field above has been assigned.
        Holders.StaticHolder140.Apply(Me.InitializationWorker)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Holders.SingletonHolder131.Invoke(Me, e)

        ' Only the low byte of each stored value counts, because of the mask with &HFF.
        Dim promptsEnabled As Boolean = (Holders.ResourceBlob.ReadInt(3664) And &HFF) <> 0

        Dim isUserClosing As Boolean = (Holders.ResourceBlob.ReadInt(3668) And &HFF) <> 0

        Select Case Holders.InstanceHolder28.Apply(e)
            Case CloseReason.None, CloseReason.MdiFormClosing, CloseReason.UserClosing, CloseReason.FormOwnerClosing, CloseReason.ApplicationExitCall
                isUserClosing = (Holders.ResourceBlob.ReadInt(3672) And &HFF) <> 0
            Case CloseReason.WindowsShutDown, CloseReason.TaskManagerClosing
                isUserClosing = (Holders.ResourceBlob.ReadInt(3676) And &HFF) <> 0
        End Select

        'if user closing, prompt
        If isUserClosing Then
            Dim closeFirst As DialogResult = Holders.StaticHolder113.Invoke( _
                Holders.ResourceStrings.ReadString(4244), _
                Holders.ResourceStrings.ReadString(4400), _
                CType(Holders.ResourceBlob.ReadInt(3680), MessageBoxButtons), _
                CType(Holders.ResourceBlob.ReadInt(3684), MessageBoxIcon), _
                CType(Holders.ResourceBlob.ReadInt(3688), MessageBoxDefaultButton), _
                CType(Holders.ResourceBlob.ReadInt(3692), MessageBoxOptions))

            ' The dialog result is reduced to 1 if it equals the first stored value, and 0 if not.
            ' For example, a match gives 1, so promptsEnabled is True only when the second stored
            ' value is also 1.
            promptsEnabled = (If(CInt(closeFirst) = Holders.ResourceBlob.ReadInt(3696), 1, 0) = Holders.ResourceBlob.ReadInt(3700))
        End If

        'close
        If (Not promptsEnabled) Then
            Return
        End If

        Holders.SharedSlot048.Apply(e, Holders.ResourceBlob.ReadInt(3704) <> 0)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Holders.SingletonHolder016.Invoke(Me, e)

        If (Me._hostControl IsNot Nothing) Then
            ' The same helper that configured the host control in OnLoad is applied again with
            ' three different stored flags. After that, the three handler methods OnLoad attached
            ' are passed through different helpers.
            Holders.SelfHolder141.Apply(Me._hostControl, _
                Holders.ResourceBlob.ReadInt(3708) <> 0, _
                Holders.ResourceBlob.ReadInt(3712) <> 0, _
                Holders.ResourceBlob.ReadInt(3716) <> 0)

            Holders.SharedHolder096.Apply(Me._hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.TagObservationSentDelegate(AddressOf Me.HandleTagObservationSent))

            Holders.StaticHolder059.Apply(Me._hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.TagObservationStoredDelegate(AddressOf Me.HandleTagObservationStored))

            Holders.StaticHolder128.Apply(Me._hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.ConnectionStatusChangedDelegate(AddressOf Me.HandleConnectionStatusChanged))
        End If

        Dim shutdownValue As Integer = Holders.ResourceBlob.ReadInt(3720)
        ' VB sizes an array by its upper bound, so the stored count has one subtracted. For
        ' example, a stored value of 3 gives slots 0 to 2 for the three controls.
        Dim managers(Holders.ResourceBlob.ReadInt(3724) - 1) As RenleTro.Threading.ThreadManager
        ' If the host control was never created in OnLoad, this slot holds Nothing when the array
        ' is passed on.
        managers(Holders.ResourceBlob.ReadInt(3728)) = Me._hostControl
        managers(Holders.ResourceBlob.ReadInt(3732)) = Me._llrpControl
        managers(Holders.ResourceBlob.ReadInt(3736)) = Me._printerControl
        Holders.InternalHolder029.Invoke(shutdownValue, managers)
    End Sub

    Private Sub OnExitClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Holders.SharedHolder055.Apply(Me)
    End Sub

    Private Sub ShowContextMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mnustrip As ContextMenuStrip = Me.ButtonContextMenu
        Dim btn As Button = Me.MenuButton
        Dim pt As Point
        ' pt is passed to a helper together with a stored value and a measure of MenuButton. It is
        ' then mapped through the button and used with a stored drop-down direction to show
        ' ButtonContextMenu.
        Holders.SingletonHolder048.Invoke(pt, Holders.ResourceBlob.ReadInt(3740), Holders.InstanceHolder085.Apply(Me.MenuButton))
        Holders.SharedHolder052.Apply(mnustrip, Holders.SharedHolder102.Apply(btn, pt), CType(Holders.ResourceBlob.ReadInt(3744), ToolStripDropDownDirection))
    End Sub

End Class
