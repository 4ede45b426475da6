Imports CabineTRACK_Printer_Portal
Imports AppSettings = CabineTRACK_Printer_Portal.My.MySettings
Imports RenleTro.CabineTRACK.Lordezo
Imports RenleTro.Threading
Imports RenleTro.Windows.Forms
Imports DevExpress.XtraTab

' Each class forwards one call: the member named in its field. Its call forms (Invoke, Apply,
' InvokeStatic, Execute) are the same delegate.
Namespace Global.Holders

    ' The blob that these offsets index is not in the source: every read gives the type's empty value.
    Friend NotInheritable Class ResourceBlob
        ''' <summary>
        ''' ReadInt ignores its offset entirely, so ReadInt(0), ReadInt(128) and ReadInt(-5) all
        ''' return 0, and no offset can make it throw.
        ''' </summary>
        Friend Shared Function ReadInt(ByVal offset As Integer) As Integer
            Return 0
        End Function
        ''' <summary>
        ''' The literal 0 widens to a Single of 0.0, and the offset has no effect on the result.
        ''' </summary>
        Friend Shared Function ReadFloat(ByVal offset As Integer) As Single
            Return 0
        End Function
        ''' <summary>
        ''' Returns a Double of 0.0 for every offset, so a caller that divides by this value gets
        ''' Infinity or NaN rather than an exception, because floating-point division by zero does
        ''' not throw.
        ''' </summary>
        Friend Shared Function ReadDouble(ByVal offset As Integer) As Double
            Return 0
        End Function
        ''' <summary>
        ''' Yields a 64-bit zero whatever the offset, as the other readers in this class do.
        ''' </summary>
        Friend Shared Function GetConstant(ByVal offset As Integer) As Long
            Return 0
        End Function
    End Class

    ' The string table that these offsets index is not in the source: every read gives String.Empty.
    Friend NotInheritable Class ResourceStrings
        ''' <summary>
        ''' The result is never Nothing, so callers can call instance members such as Trim or Length
        ''' on it without a null check.
        ''' </summary>
        Friend Shared Function ReadString(ByVal offset As Integer) As String
            Return String.Empty
        End Function
    End Class

    ' Calls Form's own OnX(e) without re-entering the override, as MyBase.OnX(e) does in the form.
    Friend Module BaseCall
        ''' <summary>
        ''' Create builds a delegate that runs Form's own body of the protected method given by
        ''' name, passing over any override in a derived form. T should be the parameter type of
        ''' that method: OnLoad and OnClosed take EventArgs, and OnFormClosing takes
        ''' FormClosingEventArgs.
        ''' </summary>
        Friend Function Create(Of T As EventArgs)(ByVal name As String) As Action(Of Form, T)
            ' Only instance, non-public members are searched, which covers the protected On*
            ' methods. A public or misspelled name gives Nothing, and emitting a call to Nothing
            ' then throws ArgumentNullException.
            Dim method As Reflection.MethodInfo = GetType(Form).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' The dynamic method has Form as its owner and skipVisibility set to True, so its IL
            ' may call the protected member. Its signature is Sub(Form, T), which matches
            ' Action(Of Form, T).
            Dim dm As New Reflection.Emit.DynamicMethod(name, Nothing, {GetType(Form), GetType(T)}, GetType(Form), True)
            Dim il As Reflection.Emit.ILGenerator = dm.GetILGenerator()
            ' Pushes the form (argument 0) as the instance and then the event args (argument 1) as
            ' the only parameter, the stack order that an instance call expects.
            il.Emit(Reflection.Emit.OpCodes.Ldarg_0)
            il.Emit(Reflection.Emit.OpCodes.Ldarg_1)
            ' OpCodes.Call, not Callvirt, binds to the method body declared for Form, so an
            ' override such as one in frmMain is not entered again. With Callvirt the delegate
            ' would dispatch to the override and, when called from that override, would recurse.
            il.Emit(Reflection.Emit.OpCodes.Call, method)
            il.Emit(Reflection.Emit.OpCodes.Ret)
            ' The delegate has no bound target, so each call passes the form explicitly. The
            ' holders below keep the result in Shared ReadOnly fields, so the IL is generated once
            ' per holder class, when that class is first used.
            Return CType(dm.CreateDelegate(GetType(Action(Of Form, T))), Action(Of Form, T))
        End Function
    End Module

#Region "Settings"
    Friend NotInheritable Class SingletonHolder033
        ''' <summary>
        ''' The lambda reads SettingsAccess.Settings on every call instead of capturing it once at
        ''' initialization, so callers get whatever instance that property returns at the time of
        ''' the call.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings) = Function() SettingsAccess.Settings
        ''' <summary>
        ''' VB runs Shared field initializers in declaration order, so Invoke is already assigned
        ''' here. If this line moved above Invoke, both aliases would be Nothing. InvokeStatic and
        ''' Execute refer to the same delegate object as Invoke.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of AppSettings) = Invoke, Execute As Func(Of AppSettings) = Invoke
    End Class
    Friend NotInheritable Class SelfHolder011
        ''' <summary>
        ''' Getters in this region take the settings object as a parameter instead of fetching it. A
        ''' caller gets it from SingletonHolder033 and passes it to each read, e.g.
        ''' SelfHolder011.Invoke(SingletonHolder033.Invoke()).
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Boolean) = Function(s) s.RunSystemStandAlone
        ''' <summary>
        ''' Same delegate object as Invoke, which relies on Invoke having been initialized on the
        ''' line above.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of AppSettings, Boolean) = Invoke
    End Class
    Friend NotInheritable Class InstanceHolder12
        ''' <summary>
        ''' Returns the stored text as it is: no trimming or address check happens here.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, String) = Function(s) s.HostIPAddress
        Friend Shared ReadOnly Apply As Func(Of AppSettings, String) = Invoke
    End Class
    Friend NotInheritable Class HostPortReader
        ''' <summary>
        ''' The port is read as an Integer with no range check. Together with InstanceHolder12 and
        ''' InstanceHolder1342 it fits the (String, Integer, String) argument shape of the
        ''' HostControl constructor used by InternalHolder027.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Integer) = Function(s) s.HostPort
        Friend Shared ReadOnly Apply As Func(Of AppSettings, Integer) = Invoke
    End Class
    Friend NotInheritable Class InstanceHolder1342
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, String) = Function(s) s.StationName
        Friend Shared ReadOnly Apply As Func(Of AppSettings, String) = Invoke
    End Class
    Friend NotInheritable Class InstanceHolder047
        ''' <summary>
        ''' Together with the baud value from SharedSlot034, this fits the first two arguments of
        ''' the ZebraConfig constructor used by DefaultSlot004.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, String) = Function(s) s.Zebra_Com
        Friend Shared ReadOnly Apply As Func(Of AppSettings, String) = Invoke
    End Class
    Friend NotInheritable Class SharedSlot034
        ''' <summary>
        ''' This class exposes only Apply, while most getters here also offer Invoke, so callers
        ''' must use that name.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of AppSettings, Integer) = Function(s) s.Zebra_Baud
    End Class
    Friend NotInheritable Class InstanceHolder114
        ''' <summary>
        ''' The reader address here fits the LLRPControl constructor used by StaticHolder007.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, String) = Function(s) s.ReaderIPAdrs
        Friend Shared ReadOnly Apply As Func(Of AppSettings, String) = Invoke
    End Class
    Friend NotInheritable Class SharedSlot039
        ''' <summary>
        ''' Transmit power is a Double while the receive sensitivity below is an Integer.
        ''' SetAntennaConfiguration takes them in (Integer, Double, Integer) order, after the
        ''' antenna id.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Double) = Function(s) s.ReaderTxPower_dBm
        Friend Shared ReadOnly Apply As Func(Of AppSettings, Double) = Invoke
    End Class
    Friend NotInheritable Class InstanceHolder1152
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Integer) = Function(s) s.ReaderRxSens_dBm
        Friend Shared ReadOnly Apply As Func(Of AppSettings, Integer) = Invoke
    End Class
    Friend NotInheritable Class InstanceHolder081
        ''' <summary>
        ''' The three shift start times are TimeSpan values, and StaticHolder035 passes them to the
        ''' ShiftManager constructor in the order first, second, third.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, TimeSpan) = Function(s) s.Shift1StartTime
        Friend Shared ReadOnly Apply As Func(Of AppSettings, TimeSpan) = Invoke
    End Class
    Friend NotInheritable Class SharedHolder038
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, TimeSpan) = Function(s) s.Shift2StartTime
        Friend Shared ReadOnly Apply As Func(Of AppSettings, TimeSpan) = Invoke
    End Class
    Friend NotInheritable Class SharedHolder008
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, TimeSpan) = Function(s) s.Shift3StartTime
        Friend Shared ReadOnly Apply As Func(Of AppSettings, TimeSpan) = Invoke
    End Class
    Friend NotInheritable Class StaticHolder091
        ''' <summary>
        ''' Read side of the property that SharedHolder101 writes.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Boolean) = Function(s) s.PalletID_IsMandatory
        Friend Shared ReadOnly Apply As Func(Of AppSettings, Boolean) = Invoke
    End Class
    Friend NotInheritable Class SharedHolder009
        ''' <summary>
        ''' Returns the stored text unchanged. Any comparison with entered text is done by the
        ''' caller, not here.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, String) = Function(s) s.AdminPassword
    End Class
    Friend NotInheritable Class SharedSlot040
        ''' <summary>
        ''' The four CALVENEX96 values are Byte, so each is limited to 0 through 255. Text for them
        ''' parsed through InstanceHolder66 throws OverflowException for input such as "256".
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Byte) = Function(s) s.CALVENEX96_FilterValue
    End Class
    Friend NotInheritable Class SingletonHolder084
        ''' <summary>
        ''' Only a getter exists for MfrCode: the setters further down write FilterValue, PlantCode
        ''' and StationId, but not MfrCode.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Byte) = Function(s) s.CALVENEX96_MfrCode
    End Class
    Friend NotInheritable Class StaticHolder005
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Byte) = Function(s) s.CALVENEX96_PlantCode
    End Class
    Friend NotInheritable Class StaticHolder114
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Byte) = Function(s) s.CALVENEX96_StationId
    End Class
    Friend NotInheritable Class InstanceHolder004
        ''' <summary>
        ''' Read as a TimeSpan. A count of seconds can be turned into one with InternalHolder026 and
        ''' written back through StaticHolder071.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, TimeSpan) = Function(s) s.PalletScanTimer
    End Class
    Friend NotInheritable Class SingletonHolder085
        ''' <summary>
        ''' Read side of the flag that SharedHolder067 writes.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of AppSettings, Boolean) = Function(s) s.SettingsUpgraded
    End Class
    Friend NotInheritable Class SharedHolder067
        ''' <summary>
        ''' This setter and every setter below change the settings in memory only. As with any
        ''' ApplicationSettingsBase, the values reach storage when InstanceHolder113 calls Save.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Boolean) = Sub(s, v) s.SettingsUpgraded = v
    End Class
    Friend NotInheritable Class SettingsActionHolder
        ''' <summary>
        ''' Upgrade is the ApplicationSettingsBase call that brings user values from a previous
        ''' install of the application into the current one.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings) = Sub(s) s.Upgrade()
    End Class
    Friend NotInheritable Class InstanceHolder113
        ''' <summary>
        ''' Save writes the user-scoped values. My.Settings generates no setter for
        ''' application-scoped settings, so every property assigned in this region is user-scoped.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings) = Sub(s) s.Save()
    End Class
    Friend NotInheritable Class InstanceHolder11
        ''' <summary>
        ''' Stores the value without validation, so an empty or malformed address is kept as given.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, String) = Sub(s, v) s.HostIPAddress = v
    End Class
    Friend NotInheritable Class SharedHolder051
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, String) = Sub(s, v) s.StationName = v
    End Class
    Friend NotInheritable Class StaticHolder071
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, TimeSpan) = Sub(s, v) s.PalletScanTimer = v
    End Class
    Friend NotInheritable Class SharedHolder101
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Boolean) = Sub(s, v) s.PalletID_IsMandatory = v
    End Class
    Friend NotInheritable Class SharedHolder085
        ''' <summary>
        ''' Write side of the flag that SelfHolder011 reads.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Boolean) = Sub(s, v) s.RunSystemStandAlone = v
    End Class
    Friend NotInheritable Class InstanceHolder84
        ''' <summary>
        ''' Write-only: no holder here reads LabelTagUMIBitSet.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Boolean) = Sub(s, v) s.LabelTagUMIBitSet = v
    End Class
    Friend NotInheritable Class SelfHolder104
        ''' <summary>
        ''' Also write-only here, as is HostDBConnectionString at SharedHolder046.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, String) = Sub(s, v) s.ItemNumberFileLocation = v
    End Class
    Friend NotInheritable Class SharedSlot129
        ''' <summary>
        ''' Takes a Byte, so a value parsed through InstanceHolder66 can be passed in directly with
        ''' no further narrowing.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Byte) = Sub(s, v) s.CALVENEX96_FilterValue = v
    End Class
    Friend NotInheritable Class InstanceHolder33
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Byte) = Sub(s, v) s.CALVENEX96_PlantCode = v
    End Class
    Friend NotInheritable Class InstanceHolder1242
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Byte) = Sub(s, v) s.CALVENEX96_StationId = v
    End Class
    Friend NotInheritable Class InstanceHolder77
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, TimeSpan) = Sub(s, v) s.Shift1StartTime = v
    End Class
    Friend NotInheritable Class SharedHolder021
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, TimeSpan) = Sub(s, v) s.Shift2StartTime = v
    End Class
    Friend NotInheritable Class InstanceHolder1182
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, TimeSpan) = Sub(s, v) s.Shift3StartTime = v
    End Class
    Friend NotInheritable Class SharedHolder013
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, String) = Sub(s, v) s.ReaderIPAdrs = v
    End Class
    Friend NotInheritable Class SharedHolder006
        ''' <summary>
        ''' Double value. TextConverter parses its text form with the current culture, so "12,5" and
        ''' "12.5" read differently depending on the machine's decimal separator.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Double) = Sub(s, v) s.ReaderTxPower_dBm = v
    End Class
    Friend NotInheritable Class InstanceHolder142
        ''' <summary>
        ''' Integer value. SelfHolder140 parses its text form and throws FormatException for input
        ''' such as "-6x".
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, Integer) = Sub(s, v) s.ReaderRxSens_dBm = v
    End Class
    Friend NotInheritable Class InstanceHolder83
        ''' <summary>
        ''' Only the port name is writable here. The baud rate read by SharedSlot034 has no setter
        ''' in this region.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, String) = Sub(s, v) s.Zebra_Com = v
    End Class
    Friend NotInheritable Class SharedHolder046
        Friend Shared ReadOnly Invoke As Action(Of AppSettings, String) = Sub(s, v) s.HostDBConnectionString = v
    End Class
#End Region

#Region "Values and conversions"
    Friend NotInheritable Class ApplicationLifetime
        ''' <summary>
        ''' Each Get returns My.Application again, and nothing is cached in this class.
        ''' </summary>
        Friend Shared ReadOnly Property Instance As Global.CabineTRACK_Printer_Portal.My.MyApplication
            Get
                Return Global.CabineTRACK_Printer_Portal.My.Application
            End Get
        End Property
    End Class
    Friend NotInheritable Class SharedSlot006
        ''' <summary>
        ''' First link of a chain: application to AssemblyInfo here, then InfoHolder to Version,
        ''' then TextHolder to text.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of Global.CabineTRACK_Printer_Portal.My.MyApplication, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo) = Function(app) app.Info
    End Class
    Friend NotInheritable Class InfoHolder
        Friend Shared ReadOnly Apply As Func(Of Microsoft.VisualBasic.ApplicationServices.AssemblyInfo, Version) = Function(info) info.Version
    End Class
    Friend NotInheritable Class TextHolder
        ''' <summary>
        ''' Version.ToString prints only the components the Version defines, separated by dots. A
        ''' version built from two numbers prints two parts, and one built from four prints four.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of Version, String) = Function(v) v.ToString()
    End Class
    Friend NotInheritable Class InternalHolder014
        ''' <summary>
        ''' The format is parsed at call time. A placeholder such as "{1}" throws FormatException,
        ''' because only one argument is supplied. Because arg is typed Object, an array passed here
        ''' counts as one argument and prints through its ToString rather than filling several
        ''' placeholders.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of String, Object, String) = Function(format, arg) String.Format(format, arg)
    End Class
    Friend NotInheritable Class InstanceHolder1332
        ''' <summary>
        ''' Same delegate object as InternalHolder014.Invoke. Reading that field first runs
        ''' InternalHolder014's Shared initializer, so the value here is never Nothing.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of String, Object, String) = InternalHolder014.Invoke
    End Class
    Friend NotInheritable Class InstanceHolder98
        ''' <summary>
        ''' Two-argument form: "{0} of {1}" with 3 and 10 gives "3 of 10", while "{2}" would throw
        ''' FormatException.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of String, Object, Object, String) = Function(format, arg0, arg1) String.Format(format, arg0, arg1)
    End Class
    Friend NotInheritable Class StaticHolder075
        ''' <summary>
        ''' Formats with the current culture. For example, 7 with "D3" gives "007", and 1234 with
        ''' "N0" gives "1,234" under an English culture.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of Integer, String, String) = Function(value, format) value.ToString(format)
    End Class
    Friend NotInheritable Class IntegerRefWrapper
        ''' <summary>
        ''' Boxes the value. Each call makes a new Object, so two boxes of 5 are equal by Equals but
        ''' not by Is.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of Integer, Object) = Function(value) CObj(value)
    End Class
    Friend NotInheritable Class InstanceHolder064
        ''' <summary>
        ''' Convert.ToInt32 returns 0 for Nothing and rounds fractions to the nearest even integer
        ''' (2.5 gives 2, 3.5 gives 4). It throws FormatException for non-numeric strings and
        ''' OverflowException beyond the Integer range.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of Object, Integer) = Function(value) Convert.ToInt32(value)
    End Class
    Friend NotInheritable Class InstanceHolder135
        ''' <summary>
        ''' Decimal keeps up to 28 or 29 significant digits and Double about 15 to 17, so the low
        ''' digits of a very precise decimal are lost here.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of Decimal, Double) = Function(value) Decimal.ToDouble(value)
    End Class
    Friend NotInheritable Class InternalHolder026
        ''' <summary>
        ''' TimeSpan.FromSeconds(90) gives 00:01:30. NaN throws ArgumentException, and values beyond
        ''' TimeSpan's range throw OverflowException.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of Double, TimeSpan) = Function(seconds) TimeSpan.FromSeconds(seconds)
    End Class
    Friend NotInheritable Class InstanceHolder035
        ''' <summary>
        ''' Removes leading and trailing white space only, and an input of Nothing throws
        ''' NullReferenceException.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of String, String) = Function(text) text.Trim()
    End Class
    Friend NotInheritable Class InstanceHolder66
        ''' <summary>
        ''' Byte.Parse accepts 0 to 255 under the current culture. "abc" throws FormatException,
        ''' "300" or "-1" throws OverflowException, and Nothing throws ArgumentNullException.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of String, Byte) = Function(text) Byte.Parse(text)
    End Class
    Friend NotInheritable Class TextConverter
        ''' <summary>
        ''' Parses with the current culture: "1e3" gives 1000, and non-numeric text such as "abc"
        ''' throws FormatException.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of String, Double) = Function(text) Double.Parse(text)
    End Class
    Friend NotInheritable Class SelfHolder140
        ''' <summary>
        ''' Integer.Parse allows a leading sign and surrounding white space, so " -42 " gives -42.
        ''' "4.2" throws FormatException and "3000000000" throws OverflowException.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of String, Integer) = Function(text) Integer.Parse(text)
    End Class
    Friend NotInheritable Class InternalHolder033
        ''' <summary>
        ''' Returns a negative number, zero or a positive number by culture-sensitive order. With
        ''' ignoreCase set to True, "abc" and "ABC" compare as 0, and Nothing sorts before any
        ''' string.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of String, String, Boolean, Integer) = Function(a, b, ignoreCase) String.Compare(a, b, ignoreCase)
    End Class
    Friend NotInheritable Class SingletonHolder105
        ''' <summary>
        ''' TimeSpan inequality compares tick counts, so 1:00:00 and 60 minutes are equal and this
        ''' returns False for them.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of TimeSpan, TimeSpan, Boolean) = Function(a, b) a <> b
    End Class
    Friend NotInheritable Class StaticHolder104
        ''' <summary>
        ''' Color equality also compares the name and how the color was made, so Color.Red and
        ''' Color.FromArgb(255, 0, 0) count as unequal even though their ARGB values match.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of Color, Color, Boolean) = Function(a, b) a = b
    End Class
    Friend NotInheritable Class SelfHolder076
        ''' <summary>
        ''' Local time, read again on each call, so successive calls can differ and can jump across
        ''' daylight-saving changes.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of DateTime) = Function() DateTime.Now
    End Class
    Friend NotInheritable Class StaticHolder032
        ''' <summary>
        ''' The default arrow cursor, which can be passed to SingletonHolder035 to reset a control's
        ''' cursor.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of Cursor) = Function() Cursors.Default
    End Class
    Friend NotInheritable Class DefaultSlot068
        Friend Shared ReadOnly InvokeStatic As Func(Of Color) = Function() Color.Yellow
        ''' <summary>
        ''' Alias of InvokeStatic. It is declared after InvokeStatic, so it is not Nothing.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of Color) = InvokeStatic
    End Class
    Friend NotInheritable Class ErrorColorProvider
        Friend Shared ReadOnly InvokeStatic As Func(Of Color) = Function() Color.Red
    End Class
    Friend NotInheritable Class SuccessColor
        ''' <summary>
        ''' Read through frmMain on every call rather than captured once, so a change to the value
        ''' shows on the next call, as it does in SelfHolder062 and InternalHolder038.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of Color) = Function() frmMain.ConnectionStatusBackColor
    End Class
    Friend NotInheritable Class SelfHolder062
        Friend Shared ReadOnly Execute As Func(Of Color) = Function() frmMain.ConnectionStatusBackColorWarning
    End Class
    Friend NotInheritable Class InternalHolder038
        Friend Shared ReadOnly Execute As Func(Of Font) = Function() frmMain.ConnectionStatusFont
    End Class
    Friend NotInheritable Class StaticHolder044
        ''' <summary>
        ''' System colors follow the user's Windows theme, so the returned value can change while
        ''' the program runs.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of Color) = Function() SystemColors.Control
    End Class
    Friend NotInheritable Class ActiveColorSource
        Friend Shared ReadOnly InvokeStatic As Func(Of Color) = Function() SystemColors.ActiveCaption
    End Class
#End Region

#Region "Forms and controls"
    Friend NotInheritable Class DefaultSlot087
        ''' <summary>
        ''' From an OnLoad override, DefaultSlot087.Invoke(Me, e) runs Form's own OnLoad, which
        ''' raises the Load event. Because the call is non-virtual, the override is not entered
        ''' again.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Form, EventArgs) = BaseCall.Create(Of EventArgs)("OnLoad")
    End Class
    Friend NotInheritable Class SingletonHolder131
        ''' <summary>
        ''' Form's own OnFormClosing raises the FormClosing event, and handlers raised from it see
        ''' e.Cancel and may change it.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Form, FormClosingEventArgs) = BaseCall.Create(Of FormClosingEventArgs)("OnFormClosing")
    End Class
    Friend NotInheritable Class SingletonHolder016
        ''' <summary>
        ''' Raises the Closed event through Form's own body, for use from inside an OnClosed
        ''' override.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Form, EventArgs) = BaseCall.Create(Of EventArgs)("OnClosed")
    End Class
    Friend NotInheritable Class InternalHolder041
        ''' <summary>
        ''' A process-wide DevExpress switch that takes no form argument.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action = Sub() DevExpress.Skins.SkinManager.EnableFormSkins()
    End Class
    Friend NotInheritable Class InstanceHolder25
        ''' <summary>
        ''' Takes frmMain rather than Form, so it applies only to that form type.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of frmMain) = Sub(form) form.UpgradeMySettings()
    End Class
    Friend NotInheritable Class SharedHolder055
        ''' <summary>
        ''' Close raises FormClosing first, where the close can still be cancelled. A modeless form
        ''' is also disposed when it closes.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of Form) = Sub(form) form.Close()
    End Class
    Friend NotInheritable Class SingletonHolder004
        ''' <summary>
        ''' A method rather than a delegate field, because Func cannot declare a ByRef parameter.
        ''' The cancelled flag that the form writes reaches the caller's own variable.
        ''' </summary>
        Friend Shared Function Invoke(ByVal form As frmMain, ByVal password As String, ByRef cancelled As Boolean) As Boolean
            Return form.CheckPasswordEntry(password, cancelled)
        End Function
    End Class
    Friend NotInheritable Class SharedSlot104
        ''' <summary>
        ''' Passes the group id string unchanged to frmMain.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of frmMain, String) = Sub(form, groupId) form.LogPalletToHost(groupId)
    End Class
    Friend NotInheritable Class InstanceHolder13
        ''' <summary>
        ''' viewOnly goes straight to the frmOptions constructor. Each call creates a new form, and
        ''' the caller is responsible for disposing it.
        ''' </summary>
        Friend Shared ReadOnly InvokeStatic As Func(Of Boolean, frmOptions) = Function(viewOnly) New frmOptions(viewOnly)
    End Class
    Friend NotInheritable Class KeypadFactory
        ''' <summary>
        ''' Each call returns a new keypad. Read its value with SingletonHolder026 after
        ''' DialogResultReader returns and before the keypad is disposed.
        ''' </summary>
        Friend Shared ReadOnly Execute As Func(Of frmKeypad) = Function() New frmKeypad()
    End Class
    Friend NotInheritable Class SingletonHolder026
        Friend Shared ReadOnly Invoke As Func(Of frmKeypad, Integer) = Function(keypad) keypad.KeypadValue
    End Class
    Friend NotInheritable Class DialogResultReader
        ''' <summary>
        ''' ShowDialog blocks until the form closes and then returns its DialogResult. A form shown
        ''' this way is hidden, not disposed, when it closes, so it is disposed afterwards, for
        ''' example through InstanceHolder108.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of Form, DialogResult) = Function(form) form.ShowDialog()
    End Class
    Friend NotInheritable Class InstanceHolder108
        Friend Shared ReadOnly Invoke As Action(Of Form) = Sub(form) form.Dispose()
    End Class
    Friend NotInheritable Class InstanceHolder97
        ''' <summary>
        ''' Disabling a container also disables the controls inside it.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Control, Boolean) = Sub(ctrl, value) ctrl.Enabled = value
    End Class
    Friend NotInheritable Class StaticHolder028
        ''' <summary>
        ''' UseWaitCursor on a control also applies to its child controls, while SingletonHolder035
        ''' sets one particular cursor instead.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Control, Boolean) = Sub(ctrl, value) ctrl.UseWaitCursor = value
    End Class
    Friend NotInheritable Class SingletonHolder035
        Friend Shared ReadOnly Invoke As Action(Of Control, Cursor) = Sub(ctrl, value) ctrl.Cursor = value
    End Class
    Friend NotInheritable Class SharedHolder073
        ''' <summary>
        ''' True when called from a thread other than the one that created the control's handle, in
        ''' which case changes go through InstanceHolder03.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of Control, Boolean) = Function(ctrl) ctrl.InvokeRequired
    End Class
    Friend NotInheritable Class InstanceHolder03
        ''' <summary>
        ''' BeginInvoke queues method on the control's UI thread and returns at once without
        ''' waiting. args are matched to the method's parameters in order, and the control's handle
        ''' must already exist, otherwise it throws InvalidOperationException.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of Control, [Delegate], Object(), IAsyncResult) = Function(ctrl, method, args) ctrl.BeginInvoke(method, args)
    End Class
    Friend NotInheritable Class SharedHolder060
        Friend Shared ReadOnly Apply As Action(Of Control, String) = Sub(ctrl, text) ctrl.Text = text
        ''' <summary>
        ''' Same delegate object as Apply, which is declared first and so is already set.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Control, String) = Apply
    End Class
    Friend NotInheritable Class SharedHolder078
        Friend Shared ReadOnly Apply As Action(Of TextBox, String) = Sub(box, text) box.Text = text
        Friend Shared ReadOnly Invoke As Action(Of TextBox, String) = Apply
    End Class
    Friend NotInheritable Class InstanceHolder72
        ''' <summary>
        ''' Reuses SharedHolder060.Apply, so writes go through the same Control.Text setter as that
        ''' class.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Control, String) = SharedHolder060.Apply
    End Class
    Friend NotInheritable Class ReadOnlyToggler
        ''' <summary>
        ''' A read-only TextBox still allows selecting and copying; only editing is blocked.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of TextBox, Boolean) = Sub(box, value) box.ReadOnly = value
        Friend Shared ReadOnly Invoke As Action(Of TextBox, Boolean) = Apply
    End Class
    Friend NotInheritable Class SharedHolder030
        Friend Shared ReadOnly Apply As Action(Of Control, Boolean) = Sub(ctrl, value) ctrl.Visible = value
        Friend Shared ReadOnly Invoke As Action(Of Control, Boolean) = Apply
    End Class
    Friend NotInheritable Class StaticHolder116
        Friend Shared ReadOnly Invoke As Action(Of Control, Color) = Sub(ctrl, value) ctrl.ForeColor = value
    End Class
    Friend NotInheritable Class LabelFontSetter
        Friend Shared ReadOnly Invoke As Action(Of Control, Font) = Sub(ctrl, value) ctrl.Font = value
    End Class
    Friend NotInheritable Class StaticHolder100
        ''' <summary>
        ''' Refresh invalidates the control and its children and repaints them at once, instead of
        ''' waiting for the next paint message.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of Control) = Sub(ctrl) ctrl.Refresh()
    End Class
    Friend NotInheritable Class InstanceHolder085
        ''' <summary>
        ''' Height in pixels, borders included. With SingletonHolder048 it can build a point on the
        ''' control's bottom edge, e.g. (0, Height).
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of Control, Integer) = Function(ctrl) ctrl.Height
    End Class
    Friend NotInheritable Class SingletonHolder048
        ''' <summary>
        ''' A method rather than a delegate, because the Point is overwritten through ByRef. Point
        ''' is a structure, so without ByRef the caller's variable would keep its old value.
        ''' </summary>
        Friend Shared Sub Invoke(ByRef point As Point, ByVal x As Integer, ByVal y As Integer)
            point = New Point(x, y)
        End Sub
    End Class
    Friend NotInheritable Class SharedHolder102
        ''' <summary>
        ''' Converts a point from the control's client coordinates to screen coordinates, which the
        ''' ContextMenuStrip.Show overload in SharedHolder052 takes. For example, client (0, 30) on
        ''' a control whose client area starts at screen (200, 100) gives (200, 130).
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of Control, Point, Point) = Function(ctrl, point) ctrl.PointToScreen(point)
    End Class
    Friend NotInheritable Class SharedHolder052
        ''' <summary>
        ''' direction sets which way the menu opens from the point; BelowRight, for example, places
        ''' the menu's top-left corner at the point.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of ContextMenuStrip, Point, ToolStripDropDownDirection) = Sub(menu, point, direction) menu.Show(point, direction)
    End Class
    Friend NotInheritable Class StaticHolder113
        ''' <summary>
        ''' Blocks until the user presses a button, and the returned DialogResult tells which one it
        ''' was.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of String, String, MessageBoxButtons, MessageBoxIcon, MessageBoxDefaultButton, MessageBoxOptions, DialogResult) =
            Function(text, caption, buttons, icon, defaultButton, options) MessageBox.Show(text, caption, buttons, icon, defaultButton, options)
    End Class
    Friend NotInheritable Class InstanceHolder28
        ''' <summary>
        ''' Lets a closing handler tell a close by the user apart from other causes, such as Windows
        ''' shutting down or Application.Exit.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of FormClosingEventArgs, CloseReason) = Function(e) e.CloseReason
    End Class
    Friend NotInheritable Class SharedSlot048
        ''' <summary>
        ''' Setting this to True keeps the form open, and a later handler can set it back to False.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of FormClosingEventArgs, Boolean) = Sub(e, value) e.Cancel = value
    End Class
    Friend NotInheritable Class InstanceHolder63
        ''' <summary>
        ''' Interval is in milliseconds, and 0 or a negative value throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of Timer, Integer) = Sub(timer, value) timer.Interval = value
    End Class
    Friend NotInheritable Class InstanceHolder026
        ''' <summary>
        ''' Enabling a stopped timer starts a full interval from that moment.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Timer, Boolean) = Sub(timer, value) timer.Enabled = value
    End Class
    Friend NotInheritable Class StaticHolder140
        ''' <summary>
        ''' RunWorkerAsync throws InvalidOperationException while the worker is busy, so only one
        ''' run per worker can be in progress at a time.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of ComponentModel.BackgroundWorker) = Sub(worker) worker.RunWorkerAsync()
        Friend Shared ReadOnly Invoke As Action(Of ComponentModel.BackgroundWorker) = Apply
    End Class
    Friend NotInheritable Class SelfHolder088
        ''' <summary>
        ''' The value set here becomes RunWorkerCompletedEventArgs.Result, read by StaticHolder072,
        ''' unless the work threw or was cancelled.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of ComponentModel.DoWorkEventArgs, Object) = Sub(e, value) e.Result = value
    End Class
    Friend NotInheritable Class SelfHolder095
        ''' <summary>
        ''' Check this and SharedHolder103 before StaticHolder072, because reading Result after a
        ''' cancellation or an error throws instead of returning a value.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of ComponentModel.RunWorkerCompletedEventArgs, Boolean) = Function(e) e.Cancelled
    End Class
    Friend NotInheritable Class SharedHolder103
        ''' <summary>
        ''' Holds the exception thrown inside DoWork, or Nothing when the work finished normally.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of ComponentModel.RunWorkerCompletedEventArgs, Exception) = Function(e) e.Error
    End Class
    Friend NotInheritable Class StaticHolder072
        ''' <summary>
        ''' Valid only when Cancelled is False and Error is Nothing; otherwise the Result getter
        ''' throws.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of ComponentModel.RunWorkerCompletedEventArgs, Object) = Function(e) e.Result
    End Class
    Friend NotInheritable Class SharedSlot033
        Friend Shared ReadOnly Invoke As Action(Of DevExpress.XtraWaitForm.ProgressPanel, String) = Sub(panel, text) panel.Description = text
    End Class
    Friend NotInheritable Class SharedSlot103
        ''' <summary>
        ''' Sets the position directly. Setting Maximum through SelfHolder090 and InstanceHolder1132
        ''' gives the bar a range that covers the positions used.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of DevExpress.XtraEditors.ProgressBarControl, Integer) = Sub(bar, value) bar.Position = value
    End Class
    Friend NotInheritable Class SelfHolder090
        Friend Shared ReadOnly Apply As Func(Of DevExpress.XtraEditors.ProgressBarControl, DevExpress.XtraEditors.Repository.RepositoryItemProgressBar) = Function(bar) bar.Properties
    End Class
    Friend NotInheritable Class InstanceHolder1132
        Friend Shared ReadOnly Apply As Action(Of DevExpress.XtraEditors.Repository.RepositoryItemProgressBar, Integer) = Sub(properties, value) properties.Maximum = value
    End Class
#End Region

#Region "Tab controls and skins"
    Friend NotInheritable Class InstanceHolder1082
        ''' <summary>
        ''' DefaultBoolean has the values True, False and Default, and Default leaves the choice to
        ''' the control.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of XtraTabControl, DevExpress.Utils.DefaultBoolean) = Sub(tabs, value) tabs.ShowTabHeader = value
    End Class
    Friend NotInheritable Class SingletonHolder066
        Friend Shared ReadOnly Invoke As Func(Of XtraTabControl, Integer) = Function(tabs) tabs.SelectedTabPageIndex
    End Class
    Friend NotInheritable Class InstanceHolder54
        ''' <summary>
        ''' Setting the index switches the visible tab page, and indexes start at 0.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of XtraTabControl, Integer) = Sub(tabs, value) tabs.SelectedTabPageIndex = value
    End Class
    Friend NotInheritable Class TabPageRetriever
        Friend Shared ReadOnly Invoke As Func(Of XtraTabPage, PageAppearance) = Function(page) page.Appearance
    End Class
    Friend NotInheritable Class TabPageWrapper
        ''' <summary>
        ''' Reading or setting a page's header color is a chain: TabPageRetriever, then
        ''' TabPageWrapper, then SharedSlot131 to read or SharedSlot143 to set.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of PageAppearance, DevExpress.Utils.AppearanceObject) = Function(appearance) appearance.Header
    End Class
    Friend NotInheritable Class SharedSlot131
        Friend Shared ReadOnly Invoke As Func(Of DevExpress.Utils.AppearanceObject, Color) = Function(header) header.BackColor
    End Class
    Friend NotInheritable Class SharedSlot143
        Friend Shared ReadOnly Invoke As Action(Of DevExpress.Utils.AppearanceObject, Color) = Sub(header, value) header.BackColor = value
    End Class
    Friend NotInheritable Class SelfHolder123
        ''' <summary>
        ''' BackColor2 is the second color of the header's gradient fill, used together with
        ''' BackColor.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of DevExpress.Utils.AppearanceObject, Color) = Sub(header, value) header.BackColor2 = value
    End Class
    Friend NotInheritable Class SelfHolder056
        ''' <summary>
        ''' The application-wide look-and-feel. SharedSlot021 resolves it to the one actually in
        ''' effect before SelfHolder003 takes its tab skin.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of DevExpress.LookAndFeel.UserLookAndFeel) = Function() DevExpress.LookAndFeel.UserLookAndFeel.Default
    End Class
    Friend NotInheritable Class SharedSlot021
        Friend Shared ReadOnly Apply As Func(Of DevExpress.LookAndFeel.UserLookAndFeel, DevExpress.LookAndFeel.UserLookAndFeel) = Function(lookAndFeel) lookAndFeel.ActiveLookAndFeel
    End Class
    Friend NotInheritable Class SelfHolder003
        Friend Shared ReadOnly Invoke As Func(Of DevExpress.LookAndFeel.UserLookAndFeel, DevExpress.Skins.Skin) = Function(lookAndFeel) DevExpress.Skins.TabSkins.GetSkin(lookAndFeel)
    End Class
    Friend NotInheritable Class SelfHolder105
        ''' <summary>
        ''' Looks up a skin element by name through the Skin indexer, so the name must match an
        ''' element in that skin.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of DevExpress.Skins.Skin, String, DevExpress.Skins.SkinElement) = Function(skin, name) skin(name)
    End Class
    Friend NotInheritable Class StaticHolder105
        Friend Shared ReadOnly Apply As Func(Of DevExpress.Skins.SkinElement, DevExpress.Skins.SkinPaddingEdges) = Function(element) element.ContentMargins
    End Class
    Friend NotInheritable Class SharedHolder012
        ''' <summary>
        ''' Changes the margins on the skin element itself, which is reached through the active
        ''' look-and-feel rather than through one control. The new top and bottom margins therefore
        ''' apply wherever that element is drawn.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of DevExpress.Skins.SkinPaddingEdges, Integer) = Sub(edges, value) edges.Top = value
    End Class
    Friend NotInheritable Class InstanceHolder052
        Friend Shared ReadOnly Apply As Action(Of DevExpress.Skins.SkinPaddingEdges, Integer) = Sub(edges, value) edges.Bottom = value
    End Class
#End Region

#Region "Grids and pallet group"
    Friend NotInheritable Class InstanceHolder43
        Friend Shared ReadOnly Invoke As Func(Of DataGridView, DataGridViewRowCollection) = Function(grid) grid.Rows
    End Class
    Friend NotInheritable Class InstanceHolder100
        ''' <summary>
        ''' Throws ArgumentOutOfRangeException when the index is negative or not below the row
        ''' count.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of DataGridViewRowCollection, Integer, DataGridViewRow) = Function(rows, index) rows(index)
    End Class
    Friend NotInheritable Class SharedHolder026
        ''' <summary>
        ''' Returns the index of the new row, and the values fill its cells in column order.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of DataGridViewRowCollection, Object(), Integer) = Function(rows, values) rows.Add(values)
    End Class
    Friend NotInheritable Class SingletonHolder077
        Friend Shared ReadOnly Invoke As Func(Of DataGridViewRow, DataGridViewCellCollection) = Function(row) row.Cells
    End Class
    Friend NotInheritable Class SharedSlot009
        ''' <summary>
        ''' Indexes by column position from 0, and an index out of range throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of DataGridViewCellCollection, Integer, DataGridViewCell) = Function(cells, index) cells(index)
    End Class
    Friend NotInheritable Class SharedSlot128
        ''' <summary>
        ''' Setting a cell's value raises the grid's CellValueChanged event.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of DataGridViewCell, Object) = Sub(cell, value) cell.Value = value
    End Class
    Friend NotInheritable Class InstanceHolder101
        ''' <summary>
        ''' Same delegate object as StaticHolder100.Apply, so it also repaints through Refresh.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of Control) = StaticHolder100.Apply
    End Class
    Friend NotInheritable Class InstanceHolder35
        ''' <summary>
        ''' Test with this before using InstanceHolder109, whose indexer throws KeyNotFoundException
        ''' for a key that is absent.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of SortedList(Of String, Integer), String, Boolean) = Function(counts, key) counts.ContainsKey(key)
    End Class
    Friend NotInheritable Class InstanceHolder109
        Friend Shared ReadOnly Invoke As Func(Of SortedList(Of String, Integer), String, Integer) = Function(counts, key) counts(key)
    End Class
    Friend NotInheritable Class SharedSlot031
        ''' <summary>
        ''' Add throws ArgumentException when the key is already present and ArgumentNullException
        ''' for Nothing. SortedList keeps its keys sorted, so each insert shifts the entries after
        ''' it.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of SortedList(Of String, Integer), String, Integer) = Sub(counts, key, value) counts.Add(key, value)
    End Class
    Friend NotInheritable Class InternalHolder009
        ''' <summary>
        ''' Creates a new group on each call, from a quantity and then a TimeSpan.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of Integer, TimeSpan, PalletGroup) = Function(quantity, duration) New PalletGroup(quantity, duration)
        Friend Shared ReadOnly InvokeStatic As Func(Of Integer, TimeSpan, PalletGroup) = Invoke
    End Class
    Friend NotInheritable Class InstanceHolder81
        ''' <summary>
        ''' Assigns the dictionary object passed in to the group.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of PalletGroup, SortedDictionary(Of String, RFIDItemBaseRecord)) = Sub(group, records) group.RFIDItemBaseList = records
    End Class
    Friend NotInheritable Class InstanceHolder038
        Friend Shared ReadOnly Invoke As Func(Of PalletGroup, SortedList(Of String, PalletLineItem)) = Function(group) group.PalletLineItems
    End Class
    Friend NotInheritable Class SingletonHolder125
        ''' <summary>
        ''' As with the count list above, test with this before using SelfHolder127, whose indexer
        ''' throws KeyNotFoundException when the key is missing.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of SortedList(Of String, PalletLineItem), String, Boolean) = Function(items, key) items.ContainsKey(key)
    End Class
    Friend NotInheritable Class SelfHolder127
        Friend Shared ReadOnly Invoke As Func(Of SortedList(Of String, PalletLineItem), String, PalletLineItem) = Function(items, key) items(key)
    End Class
    Friend NotInheritable Class SingletonHolder031
        Friend Shared ReadOnly Invoke As Func(Of PalletLineItem, Integer) = Function(item) item.Qty
    End Class
    Friend NotInheritable Class StaticHolder008
        Friend Shared ReadOnly Invoke As Func(Of PalletLineItem, String) = Function(item) item.Description
    End Class
    Friend NotInheritable Class InstanceHolder117
        Friend Shared ReadOnly Invoke As Func(Of PalletGroup, Integer) = Function(group) group.BadTagCount
    End Class
    Friend NotInheritable Class SharedSlot101
        Friend Shared ReadOnly Invoke As Func(Of PalletGroup, Integer) = Function(group) group.GoodTagCount
    End Class
    Friend NotInheritable Class FirstPalletFlag
        Friend Shared ReadOnly Invoke As Func(Of PalletGroup, Boolean) = Function(group) group.IsShort
    End Class
    Friend NotInheritable Class SecondPalletFlag
        Friend Shared ReadOnly Invoke As Func(Of PalletGroup, Boolean) = Function(group) group.IsOver
    End Class
    Friend NotInheritable Class SharedSlot092
        Friend Shared ReadOnly Invoke As Func(Of PalletGroup, List(Of String)) = Function(group) group.TagList
    End Class
#End Region

#Region "Devices, host, validators and logging"
    Friend NotInheritable Class SingletonHolder096
        ''' <summary>
        ''' Apply and Invoke are the same delegate, and the Boolean is whatever Start returns.
        ''' </summary>
        Friend Shared ReadOnly Apply As Func(Of ThreadManager, Boolean) = Function(manager) manager.Start()
        Friend Shared ReadOnly Invoke As Func(Of ThreadManager, Boolean) = Apply
    End Class
    Friend NotInheritable Class SharedHolder063
        ''' <summary>
        ''' The timeout is passed to Stop as given.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of ThreadManager, Integer, Boolean) = Function(manager, timeout) manager.Stop(timeout)
    End Class
    Friend NotInheritable Class SelfHolder057
        Friend Shared ReadOnly Invoke As Func(Of ThreadManager, Boolean) = Function(manager) manager.Stop()
    End Class
    Friend NotInheritable Class InternalHolder029
        ''' <summary>
        ''' Stops all the given managers through the shared ThreadManager.StopAll method, with one
        ''' timeout for all of them.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of Integer, ThreadManager(), Boolean) = Function(timeout, managers) ThreadManager.StopAll(timeout, managers)
    End Class
    Friend NotInheritable Class InternalHolder027
        Friend Shared ReadOnly Invoke As Func(Of String, Integer, String, HostControl) = Function(address, port, station) New HostControl(address, port, station)
        Friend Shared ReadOnly InvokeStatic As Func(Of String, Integer, String, HostControl) = Invoke
    End Class
    Friend NotInheritable Class SingletonHolder138
        ''' <summary>
        ''' Adding the same handler twice subscribes it twice, so it then runs twice for each event.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of HostControl, HostControl.ConnectionStatusChangedDelegate) = Sub(host, handler) AddHandler host.ConnectionStatusChanged, handler
        Friend Shared ReadOnly Invoke As Action(Of HostControl, HostControl.ConnectionStatusChangedDelegate) = Apply
    End Class
    Friend NotInheritable Class SharedHolder041
        Friend Shared ReadOnly Apply As Action(Of HostControl, HostControl.TagObservationSentDelegate) = Sub(host, handler) AddHandler host.TagObservationSent, handler
        Friend Shared ReadOnly Invoke As Action(Of HostControl, HostControl.TagObservationSentDelegate) = Apply
    End Class
    Friend NotInheritable Class SharedHolder081
        Friend Shared ReadOnly Apply As Action(Of HostControl, HostControl.TagObservationStoredDelegate) = Sub(host, handler) AddHandler host.TagObservationStored, handler
        Friend Shared ReadOnly Invoke As Action(Of HostControl, HostControl.TagObservationStoredDelegate) = Apply
    End Class
    Friend NotInheritable Class StaticHolder128
        ''' <summary>
        ''' RemoveHandler detaches only a delegate equal to one attached earlier, meaning the same
        ''' target object and method as the one given to SingletonHolder138.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of HostControl, HostControl.ConnectionStatusChangedDelegate) = Sub(host, handler) RemoveHandler host.ConnectionStatusChanged, handler
    End Class
    Friend NotInheritable Class SharedHolder096
        Friend Shared ReadOnly Apply As Action(Of HostControl, HostControl.TagObservationSentDelegate) = Sub(host, handler) RemoveHandler host.TagObservationSent, handler
    End Class
    Friend NotInheritable Class StaticHolder059
        Friend Shared ReadOnly Apply As Action(Of HostControl, HostControl.TagObservationStoredDelegate) = Sub(host, handler) RemoveHandler host.TagObservationStored, handler
    End Class
    Friend NotInheritable Class SelfHolder141
        ''' <summary>
        ''' The three Booleans are passed on in order, and only the third is named, as
        ''' readerConnected.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of HostControl, Boolean, Boolean, Boolean) = Sub(host, a, b, readerConnected) host.SendSyncStartPacket(a, b, readerConnected)
        Friend Shared ReadOnly Invoke As Action(Of HostControl, Boolean, Boolean, Boolean) = Apply
    End Class
    Friend NotInheritable Class SingletonHolder053
        Friend Shared ReadOnly Execute As Func(Of TagObservation) = Function() New TagObservation()
    End Class
    Friend NotInheritable Class StaticHolder012
        Friend Shared ReadOnly Invoke As Action(Of TagObservation, String) = Sub(observation, tagId) observation.TagId = tagId
    End Class
    Friend NotInheritable Class TagObservationCloner
        Friend Shared ReadOnly Invoke As Func(Of TagObservation, TagObservation) = Function(observation) observation.Clone()
    End Class
    Friend NotInheritable Class InstanceHolder037
        ''' <summary>
        ''' Passes the observation to the host's backlog method and returns its Boolean.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of HostControl, TagObservation, Boolean) = Function(host, observation) host.backlog(observation)
    End Class
    Friend NotInheritable Class DefaultSlot004
        ''' <summary>
        ''' Argument order is address, baud rate, then isNetwork.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of String, Integer, Boolean, ZebraConfig) = Function(address, baudRate, isNetwork) New ZebraConfig(address, baudRate, isNetwork)
    End Class
    Friend NotInheritable Class InstanceHolder092
        ''' <summary>
        ''' The printer control is built from a ZebraConfig, so a config from DefaultSlot004 comes
        ''' first.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of ZebraConfig, PrinterControl) = Function(config) New PrinterControl(config)
    End Class
    Friend NotInheritable Class InstanceHolder048
        Friend Shared ReadOnly Apply As Action(Of PrinterControl, PrinterControl.ConnectionStatusChangedDelegate) = Sub(printer, handler) AddHandler printer.ConnectionStatusChanged, handler
    End Class
    Friend NotInheritable Class InstanceHolder26
        Friend Shared ReadOnly Apply As Action(Of PrinterControl, PrinterControl.LabelPrintedDelegate) = Sub(printer, handler) AddHandler printer.LabelPrinted, handler
    End Class
    Friend NotInheritable Class SharedSlot058
        Friend Shared ReadOnly Apply As Action(Of PrinterControl, PrinterControl.PrintQueueEmptyDelegate) = Sub(printer, handler) AddHandler printer.PrintQueueEmpty, handler
    End Class
    Friend NotInheritable Class StatusChangeHolder
        Friend Shared ReadOnly Apply As Action(Of PrinterControl, PrinterControl.StatusChangeDelegate) = Sub(printer, handler) AddHandler printer.StatusChange, handler
    End Class
    Friend NotInheritable Class SharedSlot130
        ''' <summary>
        ''' Returns SetCommPort's Boolean for the given port name.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of PrinterControl, String, Boolean) = Function(printer, portName) printer.SetCommPort(portName)
    End Class
    Friend NotInheritable Class StaticHolder007
        Friend Shared ReadOnly Invoke As Func(Of String, LLRPControl) = Function(address) New LLRPControl(address)
    End Class
    Friend NotInheritable Class LlrpStopper
        ''' <summary>
        ''' The call made here is ClearAntennaConfiguration on the reader.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of LLRPControl) = Sub(reader) reader.ClearAntennaConfiguration()
        Friend Shared ReadOnly Invoke As Action(Of LLRPControl) = Apply
    End Class
    Friend NotInheritable Class SharedSlot080
        ''' <summary>
        ''' The arguments are antenna id, transmit power as a Double and receive sensitivity as an
        ''' Integer, the types read by SharedSlot039 and InstanceHolder1152.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of LLRPControl, Integer, Double, Integer) = Sub(reader, antennaId, txPower, rxSensitivity) reader.SetAntennaConfiguration(antennaId, txPower, rxSensitivity)
        Friend Shared ReadOnly Invoke As Action(Of LLRPControl, Integer, Double, Integer) = Apply
    End Class
    Friend NotInheritable Class SharedSlot042
        Friend Shared ReadOnly Apply As Action(Of LLRPControl, LLRPControl.ConnectionStatusChangedDelegate) = Sub(reader, handler) AddHandler reader.ConnectionStatusChanged, handler
    End Class
    Friend NotInheritable Class SelfHolder143
        Friend Shared ReadOnly Apply As Action(Of LLRPControl, LLRPControl.InventoryTagReadDelegate) = Sub(reader, handler) AddHandler reader.InventoryTagRead, handler
    End Class
    Friend NotInheritable Class SharedSlot079
        Friend Shared ReadOnly Invoke As Func(Of ThreadManager, Boolean) = Function(manager) manager.IsRunning
    End Class
    Friend NotInheritable Class ConnectionChecker
        Friend Shared ReadOnly Invoke As Func(Of LLRPControl, Boolean) = Function(reader) reader.IsConnected
    End Class
    Friend NotInheritable Class SelfHolder014
        Friend Shared ReadOnly Invoke As Func(Of LLRPControl, String) = Function(reader) reader.IPAddress
    End Class
    Friend NotInheritable Class SharedHolder042
        Friend Shared ReadOnly Invoke As Action(Of LLRPControl, String) = Sub(reader, address) reader.IPAddress = address
    End Class
    Friend NotInheritable Class StaticHolder035
        ''' <summary>
        ''' The three shift times go in first, second, third order, the order in which
        ''' InstanceHolder081, SharedHolder038 and SharedHolder008 read them.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of TimeSpan, TimeSpan, TimeSpan, ShiftManager) = Function(first, second, third) New ShiftManager(first, second, third)
        Friend Shared ReadOnly InvokeStatic As Func(Of TimeSpan, TimeSpan, TimeSpan, ShiftManager) = Invoke
    End Class
    Friend NotInheritable Class SelfHolder047
        Friend Shared ReadOnly Apply As Action(Of ShiftManager, ShiftManager.OnShiftChangeDelegate) = Sub(manager, handler) AddHandler manager.OnShiftChange, handler
        Friend Shared ReadOnly Invoke As Action(Of ShiftManager, ShiftManager.OnShiftChangeDelegate) = Apply
    End Class
    Friend NotInheritable Class StaticHolder090
        Friend Shared ReadOnly Invoke As Func(Of ShiftManager, Integer) = Function(manager) manager.CurrentShiftNum
    End Class
    Friend NotInheritable Class SingletonHolder090
        Friend Shared ReadOnly Invoke As Func(Of ShiftManager, Date) = Function(manager) manager.CurrentStartShiftDateTime
    End Class
    Friend NotInheritable Class DefaultSlot065
        ''' <summary>
        ''' Each call creates a new TagManager tied to the given ShiftManager, so a ShiftManager
        ''' from StaticHolder035 is needed first.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of ShiftManager, TagManager) = Function(manager) New TagManager(manager)
        Friend Shared ReadOnly InvokeStatic As Func(Of ShiftManager, TagManager) = Invoke
    End Class
    Friend NotInheritable Class SingletonHolder040
        Friend Shared ReadOnly Invoke As Func(Of FormValidator) = Function() New FormValidator()
    End Class
    Friend NotInheritable Class InstanceHolder057
        Friend Shared ReadOnly Apply As Action(Of FormValidator, FormValidator.ControlValidatedDelegate) = Sub(validator, handler) AddHandler validator.ControlValidated, handler
    End Class
    Friend NotInheritable Class SharedHolder086
        ''' <summary>
        ''' Binds a control with a custom rule and a required flag.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of FormValidator, Control, String, FormValidator.CustomValidator, Boolean) = Sub(validator, ctrl, value, rule, required) validator.SetBinding(ctrl, value, rule, required)
    End Class
    Friend NotInheritable Class SingletonHolder046
        ''' <summary>
        ''' Integer form: binds the control with a value, a min and max range, and two Boolean
        ''' flags.
        ''' </summary>
        Friend Shared ReadOnly Apply As Action(Of FormValidator, Control, Integer, Integer, Integer, Boolean, Boolean) =
            Sub(validator, ctrl, value, min, max, required, allowEmpty) validator.SetBinding(ctrl, value, min, max, required, allowEmpty)
    End Class
    Friend NotInheritable Class SharedHolder089
        Friend Shared ReadOnly Apply As Action(Of FormValidator, Control, String) = Sub(validator, ctrl, value) validator.SetBinding(ctrl, value)
        Friend Shared ReadOnly Invoke As Action(Of FormValidator, Control, String) = Apply
    End Class
    Friend NotInheritable Class InstanceHolder73
        ''' <summary>
        ''' Removes the binding for a control, as set by any of the SetBinding forms above.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action(Of FormValidator, Control) = Sub(validator, ctrl) validator.RemoveBinding(ctrl)
    End Class
    Friend NotInheritable Class InstanceHolder009
        Friend Shared ReadOnly Invoke As Func(Of FormValidator, Control, Boolean) = Function(validator, ctrl) validator.Validate(ctrl)
    End Class
    Friend NotInheritable Class InternalHolder003
        ''' <summary>
        ''' Logs at the Informational level with the assembly name put into {0}.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Action = Sub() RenleTro.Logger.Log(RenleTro.Logger.LogLevel.Informational, "{0} started", Global.CabineTRACK_Printer_Portal.My.Application.Info.AssemblyName)
    End Class
    Friend NotInheritable Class LogLevelHolder
        ''' <summary>
        ''' Returns the enum's underlying number, which allows levels to be compared numerically.
        ''' </summary>
        Friend Shared ReadOnly Invoke As Func(Of RenleTro.Logger.LogLevel, Integer) = Function(level) CInt(level)
    End Class
    Friend NotInheritable Class InstanceHolder107
        Friend Shared ReadOnly Invoke As Action(Of RenleTro.Logger.LogLevel) = Sub(level) RenleTro.Logger.MinimumLevel = level
    End Class
    Friend NotInheritable Class InstanceHolder062
        ''' <summary>
        ''' The args array is passed as it is, to fill the placeholders in format.
        ''' </summary>
        Friend Shared ReadOnly Execute As Action(Of RenleTro.Logger.LogLevel, String, Object()) = Sub(level, format, args) RenleTro.Logger.Log(level, format, args)
    End Class
#End Region

End Namespace
