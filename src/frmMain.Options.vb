' Handles the options dialog and the colouring of two tab pages on the main form.
' ShowOptionsDialog copies many values from the settings object returned by
' Holders.SingletonHolder033, shows the dialog, and then compares each copy with the value
' afterwards. It rebuilds or reconfigures only the parts whose settings changed: the host control,
' printer control, shift and tag managers, LLRP control and pallet inputs. UpdateTabColors
' switches one page's two colour values between the default Color value and a pair of supplied
' colours. OnTabPageChanged sets that page back to the default Color. Both tab methods choose
' FirstTabPage or SecondTabPage by comparing a value of MainTabControl with a number from
' ResourceBlob.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call flips the chosen page's colours. If its current colour already equals the
    ''' DefaultSlot068 value, both colour values go back to defaultColor. Otherwise they are set to
    ''' the DefaultSlot068 and ErrorColorProvider colours, so repeated calls alternate between the
    ''' two looks.
    ''' </summary>
    Private Sub UpdateTabColors(ByVal sender As Object, ByVal e As EventArgs)
        ' Never assigned, so it holds the default value of the Color structure, Color.Empty.
        Dim defaultColor As Color
        ' SecondTabPage is coloured when the tab control value matches the stored number, and
        ' FirstTabPage otherwise. Apart from the page, both branches do the same work.
        If Holders.SingletonHolder066.Invoke(MainTabControl) = Holders.ResourceBlob.ReadInt(3748) Then
            ' Example: the first call finds a colour other than the DefaultSlot068 value and takes
            ' the Else branch. The next call finds that colour and resets both values to
            ' defaultColor.
            If Holders.StaticHolder104.InvokeStatic(Holders.SharedSlot131.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage))), Holders.DefaultSlot068.InvokeStatic()) Then
                Holders.SharedSlot143.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage)), defaultColor)
                Holders.SelfHolder123.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage)), defaultColor)
            Else
                Holders.SharedSlot143.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage)), Holders.DefaultSlot068.InvokeStatic())
                Holders.SelfHolder123.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage)), Holders.ErrorColorProvider.InvokeStatic())
            End If
        ElseIf Holders.StaticHolder104.InvokeStatic(Holders.SharedSlot131.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage))), Holders.DefaultSlot068.InvokeStatic()) Then
            Holders.SharedSlot143.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage)), defaultColor)
            Holders.SelfHolder123.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage)), defaultColor)
        Else
            Holders.SharedSlot143.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage)), Holders.DefaultSlot068.InvokeStatic())
            Holders.SelfHolder123.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage)), Holders.ErrorColorProvider.InvokeStatic())
        End If
    End Sub

    ''' <summary>
    ''' Applies only what the user changed: each setting is read before the dialog is shown and read
    ''' again after it closes.
    ''' </summary>
    Private Sub ShowOptionsDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim cancel As Boolean = Holders.ResourceBlob.ReadInt(3752) <> 0
        Dim accessGranted As Boolean = Holders.SingletonHolder004.Invoke(Me, Holders.SharedHolder009.Invoke(Holders.SingletonHolder033.InvokeStatic()), cancel)
        ' cancel is passed to the access call and tested afterwards. When it is True here, the
        ' method ends before any dialog is created.
        If cancel Then
            Return
        End If
        ' The dialog is created outside the Try, so the Finally cleanup covers it only once
        ' construction has succeeded.
        Dim options As frmOptions = Holders.InstanceHolder13.InvokeStatic(If(accessGranted, 1, 0) = Holders.ResourceBlob.ReadInt(3756))
        Try
            Dim previousTagSetting4 As Byte
            Dim previousHostAddress As String
            Dim previousTagSetting1 As Byte
            Dim previousPalletFlag As Boolean
            Dim previousTagSetting2 As Byte
            Dim previousHostFlag As Boolean
            Dim previousLlrpValue2 As Double
            Dim previousShift1, previousShift2, previousShift3 As TimeSpan
            Dim previousTagSetting3 As Byte
            ' These copies must be taken before the dialog runs, because every block below detects
            ' a change by comparing the live setting with its copy here.
            Dim previousLlrpValue1 As Double = Holders.SharedSlot039.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousLlrpValue2 = Holders.InstanceHolder1152.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousPalletFlag = Holders.StaticHolder091.Invoke(Holders.SingletonHolder033.InvokeStatic())
            Dim previousPrinterSetting As String = Holders.InstanceHolder047.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousTagSetting1 = Holders.SharedSlot040.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousTagSetting2 = Holders.SingletonHolder084.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousTagSetting3 = Holders.StaticHolder005.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousTagSetting4 = Holders.StaticHolder114.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousShift1 = Holders.InstanceHolder081.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousShift2 = Holders.SharedHolder038.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousShift3 = Holders.SharedHolder008.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousHostAddress = Holders.InstanceHolder12.Invoke(Holders.SingletonHolder033.InvokeStatic())
            previousHostFlag = Holders.SelfHolder011.Invoke(Holders.SingletonHolder033.InvokeStatic())
            Dim dialogResult As System.Windows.Forms.DialogResult = Holders.DialogResultReader.Invoke(options)

            ' Reconfigures the existing _hostControl for a new host address only while the host
            ' flag, as read after the dialog, is False.
            If Holders.InternalHolder033.InvokeStatic(Holders.InstanceHolder12.Invoke(Holders.SingletonHolder033.InvokeStatic()), previousHostAddress, Holders.ResourceBlob.ReadInt(3760) <> 0) <> Holders.ResourceBlob.ReadInt(3764) Then
                If Not Holders.SelfHolder011.Invoke(Holders.SingletonHolder033.InvokeStatic()) Then
                    Holders.SelfHolder141.Invoke(_hostControl, Holders.ResourceBlob.ReadInt(3768) <> 0, Holders.ResourceBlob.ReadInt(3772) <> 0, Holders.ResourceBlob.ReadInt(3776) <> 0)
                    Dim hostResult As Boolean = Holders.SharedHolder063.Invoke(_hostControl, Holders.ResourceBlob.ReadInt(3780))
                    Holders.SingletonHolder096.Invoke(_hostControl)
                End If
            End If

            ' Reacts only when the host flag changed. If it is now True, the method calls
            ' SelfHolder057 on the current _hostControl and then imports items from CSV. If it is
            ' now False, it builds a new _hostControl from the address, the port and a third
            ' setting.
            If Holders.SelfHolder011.Invoke(Holders.SingletonHolder033.InvokeStatic()) <> previousHostFlag Then
                If Holders.SelfHolder011.Invoke(Holders.SingletonHolder033.InvokeStatic()) Then
                    Holders.SelfHolder057.Invoke(_hostControl)
                    ImportItemsFromCsv()
                Else
                    _hostControl = Holders.InternalHolder027.InvokeStatic(Holders.InstanceHolder12.Invoke(Holders.SingletonHolder033.InvokeStatic()), Holders.HostPortReader.Invoke(Holders.SingletonHolder033.InvokeStatic()), Holders.InstanceHolder1342.Invoke(Holders.SingletonHolder033.InvokeStatic()))
                    ' The three handlers are attached before SingletonHolder096 and SelfHolder141
                    ' run on the new control, so any event raised by those calls reaches this
                    ' form.
                    Holders.SingletonHolder138.Invoke(_hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.ConnectionStatusChangedDelegate(AddressOf HandleConnectionStatusChanged))
                    Holders.SharedHolder041.Invoke(_hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.TagObservationSentDelegate(AddressOf HandleTagObservationSent))
                    Holders.SharedHolder081.Invoke(_hostControl, New RenleTro.CabineTRACK.Lordezo.HostControl.TagObservationStoredDelegate(AddressOf HandleTagObservationStored))
                    Holders.SingletonHolder096.Invoke(_hostControl)
                    Holders.SelfHolder141.Invoke(_hostControl, Holders.ResourceBlob.ReadInt(3784) <> 0, Holders.ResourceBlob.ReadInt(3788) <> 0, Holders.ResourceBlob.ReadInt(3792) <> 0)
                    ' Runs last, so the displayed status reflects the newly created control.
                    UpdateHostStatus()
                End If
            End If

            ' When the printer setting differs from its copy, the new value is passed to
            ' _printerControl through SharedSlot130. That call sits between the SharedHolder063
            ' and SingletonHolder096 calls, as in the host block.
            If Holders.InternalHolder033.InvokeStatic(Holders.InstanceHolder047.Invoke(Holders.SingletonHolder033.InvokeStatic()), previousPrinterSetting, Holders.ResourceBlob.ReadInt(3796) <> 0) <> Holders.ResourceBlob.ReadInt(3800) Then
                Dim printerResult As Boolean = Holders.SharedHolder063.Invoke(_printerControl, Holders.ResourceBlob.ReadInt(3804))
                Dim printerSettingResult As Boolean = Holders.SharedSlot130.Invoke(_printerControl, Holders.InstanceHolder047.Invoke(Holders.SingletonHolder033.InvokeStatic()))
                Holders.SingletonHolder096.Invoke(_printerControl)
            End If

            ' A change in any one of the three shift times rebuilds _shiftManager from all three
            ' current values.
            If Holders.SingletonHolder105.InvokeStatic(Holders.InstanceHolder081.Invoke(Holders.SingletonHolder033.InvokeStatic()), previousShift1) OrElse _
               Holders.SingletonHolder105.InvokeStatic(Holders.SharedHolder038.Invoke(Holders.SingletonHolder033.InvokeStatic()), previousShift2) OrElse _
               Holders.SingletonHolder105.InvokeStatic(Holders.SharedHolder008.Invoke(Holders.SingletonHolder033.InvokeStatic()), previousShift3) Then
                _shiftManager = Holders.StaticHolder035.InvokeStatic(Holders.InstanceHolder081.Invoke(Holders.SingletonHolder033.InvokeStatic()), Holders.SharedHolder038.Invoke(Holders.SingletonHolder033.InvokeStatic()), Holders.SharedHolder008.Invoke(Holders.SingletonHolder033.InvokeStatic()))
                ' The new manager needs ApplyShiftChange attached again, because the subscription
                ' belonged to the replaced object.
                Holders.SelfHolder047.Invoke(_shiftManager, New ShiftManager.OnShiftChangeDelegate(AddressOf ApplyShiftChange))
                UpdateShiftDisplay()
                ' _tagManager is built from _shiftManager, so it must be rebuilt after the shift
                ' manager is replaced. For the same reason the tag-setting test is an ElseIf.
                ' Example: if shift 2 and tag setting 1 both change, only this branch runs and
                ' _tagManager is created once.
                _tagManager = Holders.DefaultSlot065.InvokeStatic(_shiftManager)
            ElseIf Holders.SharedSlot040.Invoke(Holders.SingletonHolder033.InvokeStatic()) <> previousTagSetting1 OrElse _
                   Holders.SingletonHolder084.Invoke(Holders.SingletonHolder033.InvokeStatic()) <> previousTagSetting2 OrElse _
                   Holders.StaticHolder005.Invoke(Holders.SingletonHolder033.InvokeStatic()) <> previousTagSetting3 OrElse _
                   Holders.StaticHolder114.Invoke(Holders.SingletonHolder033.InvokeStatic()) <> previousTagSetting4 Then
                ' Only tag settings changed, so the existing _shiftManager is reused.
                _tagManager = Holders.DefaultSlot065.InvokeStatic(_shiftManager)
            End If

            ' The SharedSlot079 state is read again at the next If instead of using an Else. If
            ' SharedHolder063 changes that state, the block below still runs in the same pass.
            ' Example: with the state True and IsLlrpReady False, SharedHolder063 is called; if
            ' the state then reads False, the setting is applied again and SingletonHolder096
            ' runs.
            If Holders.SharedSlot079.Invoke(_llrpControl) Then
                If Not IsLlrpReady OrElse Holders.InternalHolder033.InvokeStatic(Holders.SelfHolder014.Invoke(_llrpControl), Holders.InstanceHolder114.Invoke(Holders.SingletonHolder033.InvokeStatic()), Holders.ResourceBlob.ReadInt(3808) <> 0) <> Holders.ResourceBlob.ReadInt(3812) Then
                    Dim llrpResult As Boolean = Holders.SharedHolder063.Invoke(_llrpControl, Holders.ResourceBlob.ReadInt(3816))
                End If
            End If

            If Not Holders.SharedSlot079.Invoke(_llrpControl) Then
                Holders.SharedHolder042.Invoke(_llrpControl, Holders.InstanceHolder114.Invoke(Holders.SingletonHolder033.InvokeStatic()))
                Holders.SingletonHolder096.Invoke(_llrpControl)
            End If

            ' The two Double settings are compared exactly. Any difference stops the LLRP control
            ' through LlrpStopper before SharedSlot080 applies both new values.
            If previousLlrpValue1 <> Holders.SharedSlot039.Invoke(Holders.SingletonHolder033.InvokeStatic()) OrElse previousLlrpValue2 <> Holders.InstanceHolder1152.Invoke(Holders.SingletonHolder033.InvokeStatic()) Then
                Holders.LlrpStopper.Invoke(_llrpControl)
                Holders.SharedSlot080.Invoke(_llrpControl, Holders.ResourceBlob.ReadInt(3820), Holders.SharedSlot039.Invoke(Holders.SingletonHolder033.InvokeStatic()), Holders.InstanceHolder1152.Invoke(Holders.SingletonHolder033.InvokeStatic()))
            End If

            ' Acts only when the pallet flag changed. Turning it off passes both text boxes to
            ' _formValidator2, sets the read-only state of ExpectedItemNumberTextBox and creates a
            ' new _palletGroup filled from _itemRecords2. Turning it on sets the other read-only
            ' state and gives the validator an empty string for PalletReportIdTextBox.
            If previousPalletFlag <> Holders.StaticHolder091.Invoke(Holders.SingletonHolder033.InvokeStatic()) Then
                If Not Holders.StaticHolder091.Invoke(Holders.SingletonHolder033.InvokeStatic()) Then
                    Holders.InstanceHolder73.Invoke(_formValidator2, PalletReportIdTextBox)
                    Holders.InstanceHolder009.Invoke(_formValidator2, ExpectedItemNumberTextBox)
                    Holders.ReadOnlyToggler.Invoke(ExpectedItemNumberTextBox, Holders.ResourceBlob.ReadInt(3824) <> 0)
                    _palletGroup = Holders.InternalHolder009.InvokeStatic(Holders.ResourceBlob.ReadInt(3828), Holders.InstanceHolder004.Invoke(Holders.SingletonHolder033.InvokeStatic()))
                    Holders.InstanceHolder81.Invoke(_palletGroup, _itemRecords2)
                Else
                    Holders.ReadOnlyToggler.Invoke(ExpectedItemNumberTextBox, Holders.ResourceBlob.ReadInt(3832) <> 0)
                    Holders.SharedHolder089.Invoke(_formValidator2, PalletReportIdTextBox, "")
                End If
            End If
        Finally
            ' Runs InstanceHolder108 on the dialog even when applying a setting throws.
            If options IsNot Nothing Then
                Holders.InstanceHolder108.Invoke(options)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' First passes a ResourceBlob flag to InstanceHolder026 on RefreshTimer2. It then sets the
    ''' colours of the page chosen by a MainTabControl test back to defaultColor, undoing colours
    ''' applied by UpdateTabColors.
    ''' </summary>
    Private Sub OnTabPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs)
        Holders.InstanceHolder026.Invoke(RefreshTimer2, Holders.ResourceBlob.ReadInt(3836) <> 0)
        ' Left unassigned, so it holds the default Color value used for the reset.
        Dim defaultColor As Color
        If Holders.SingletonHolder066.Invoke(MainTabControl) = Holders.ResourceBlob.ReadInt(3840) Then
            Holders.SharedSlot143.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage)), defaultColor)
            Holders.SelfHolder123.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(SecondTabPage)), defaultColor)
        Else
            Holders.SharedSlot143.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage)), defaultColor)
            Holders.SelfHolder123.Invoke(Holders.TabPageWrapper.Invoke(Holders.TabPageRetriever.Invoke(FirstTabPage)), defaultColor)
        End If
    End Sub
End Class
