Imports Holders

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NumberPad
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.BtnNegative = New System.Windows.Forms.Button()
        Me.BtnDecimal = New System.Windows.Forms.Button()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.Btn0 = New System.Windows.Forms.Button()
        Me.Btn9 = New System.Windows.Forms.Button()
        Me.Btn8 = New System.Windows.Forms.Button()
        Me.Btn7 = New System.Windows.Forms.Button()
        Me.Btn6 = New System.Windows.Forms.Button()
        Me.Btn5 = New System.Windows.Forms.Button()
        Me.Btn4 = New System.Windows.Forms.Button()
        Me.Btn3 = New System.Windows.Forms.Button()
        Me.Btn2 = New System.Windows.Forms.Button()
        Me.Btn1 = New System.Windows.Forms.Button()
        Me.BtnBksp = New System.Windows.Forms.Button()
        Me.LblDisplay = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtnNegative
        '
        Me.BtnNegative.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12176), CType(ResourceBlob.ReadInt(12180), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12184), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12188)))
        Me.BtnNegative.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12192), ResourceBlob.ReadInt(12196))
        Me.BtnNegative.Name = ResourceStrings.ReadString(16532)
        Me.BtnNegative.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12200), ResourceBlob.ReadInt(12204))
        Me.BtnNegative.TabIndex = ResourceBlob.ReadInt(12208)
        Me.BtnNegative.Tag = ResourceStrings.ReadString(14243)
        Me.BtnNegative.Text = ResourceStrings.ReadString(14243)
        Me.BtnNegative.UseVisualStyleBackColor = ResourceBlob.ReadInt(12212) <> 0
        Me.BtnNegative.Visible = ResourceBlob.ReadInt(12216) <> 0
        '
        'BtnDecimal
        '
        Me.BtnDecimal.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12220), CType(ResourceBlob.ReadInt(12224), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12228), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12232)))
        Me.BtnDecimal.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12236), ResourceBlob.ReadInt(12240))
        Me.BtnDecimal.Name = ResourceStrings.ReadString(16555)
        Me.BtnDecimal.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12244), ResourceBlob.ReadInt(12248))
        Me.BtnDecimal.TabIndex = ResourceBlob.ReadInt(12252)
        Me.BtnDecimal.Tag = ResourceStrings.ReadString(6017)
        Me.BtnDecimal.Text = ResourceStrings.ReadString(6017)
        Me.BtnDecimal.UseVisualStyleBackColor = ResourceBlob.ReadInt(12256) <> 0
        Me.BtnDecimal.Visible = ResourceBlob.ReadInt(12260) <> 0
        '
        'BtnClear
        '
        Me.BtnClear.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12264), CType(ResourceBlob.ReadInt(12268), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12272), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12276)))
        Me.BtnClear.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12280), ResourceBlob.ReadInt(12284))
        Me.BtnClear.Name = ResourceStrings.ReadString(16576)
        Me.BtnClear.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12288), ResourceBlob.ReadInt(12292))
        Me.BtnClear.TabIndex = ResourceBlob.ReadInt(12296)
        Me.BtnClear.Text = ResourceStrings.ReadString(16593)
        Me.BtnClear.UseVisualStyleBackColor = ResourceBlob.ReadInt(12300) <> 0
        '
        'Btn0
        '
        Me.Btn0.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12304), CType(ResourceBlob.ReadInt(12308), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12312), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12316)))
        Me.Btn0.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12320), ResourceBlob.ReadInt(12324))
        Me.Btn0.Name = ResourceStrings.ReadString(16600)
        Me.Btn0.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12328), ResourceBlob.ReadInt(12332))
        Me.Btn0.TabIndex = ResourceBlob.ReadInt(12336)
        Me.Btn0.Tag = ResourceStrings.ReadString(4196)
        Me.Btn0.Text = ResourceStrings.ReadString(4196)
        Me.Btn0.UseVisualStyleBackColor = ResourceBlob.ReadInt(12340) <> 0
        '
        'Btn9
        '
        Me.Btn9.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12344), CType(ResourceBlob.ReadInt(12348), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12352), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12356)))
        Me.Btn9.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12360), ResourceBlob.ReadInt(12364))
        Me.Btn9.Name = ResourceStrings.ReadString(16609)
        Me.Btn9.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12368), ResourceBlob.ReadInt(12372))
        Me.Btn9.TabIndex = ResourceBlob.ReadInt(12376)
        Me.Btn9.Tag = ResourceStrings.ReadString(16618)
        Me.Btn9.Text = ResourceStrings.ReadString(16618)
        Me.Btn9.UseVisualStyleBackColor = ResourceBlob.ReadInt(12380) <> 0
        '
        'Btn8
        '
        Me.Btn8.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12384), CType(ResourceBlob.ReadInt(12388), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12392), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12396)))
        Me.Btn8.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12400), ResourceBlob.ReadInt(12404))
        Me.Btn8.Name = ResourceStrings.ReadString(16621)
        Me.Btn8.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12408), ResourceBlob.ReadInt(12412))
        Me.Btn8.TabIndex = ResourceBlob.ReadInt(12416)
        Me.Btn8.Tag = ResourceStrings.ReadString(16630)
        Me.Btn8.Text = ResourceStrings.ReadString(16630)
        Me.Btn8.UseVisualStyleBackColor = ResourceBlob.ReadInt(12420) <> 0
        '
        'Btn7
        '
        Me.Btn7.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12424), CType(ResourceBlob.ReadInt(12428), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12432), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12436)))
        Me.Btn7.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12440), ResourceBlob.ReadInt(12444))
        Me.Btn7.Name = ResourceStrings.ReadString(16633)
        Me.Btn7.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12448), ResourceBlob.ReadInt(12452))
        Me.Btn7.TabIndex = ResourceBlob.ReadInt(12456)
        Me.Btn7.Tag = ResourceStrings.ReadString(16642)
        Me.Btn7.Text = ResourceStrings.ReadString(16642)
        Me.Btn7.UseVisualStyleBackColor = ResourceBlob.ReadInt(12460) <> 0
        '
        'Btn6
        '
        Me.Btn6.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12464), CType(ResourceBlob.ReadInt(12468), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12472), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12476)))
        Me.Btn6.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12480), ResourceBlob.ReadInt(12484))
        Me.Btn6.Name = ResourceStrings.ReadString(16645)
        Me.Btn6.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12488), ResourceBlob.ReadInt(12492))
        Me.Btn6.TabIndex = ResourceBlob.ReadInt(12496)
        Me.Btn6.Tag = ResourceStrings.ReadString(16654)
        Me.Btn6.Text = ResourceStrings.ReadString(16654)
        Me.Btn6.UseVisualStyleBackColor = ResourceBlob.ReadInt(12500) <> 0
        '
        'Btn5
        '
        Me.Btn5.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12504), CType(ResourceBlob.ReadInt(12508), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12512), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12516)))
        Me.Btn5.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12520), ResourceBlob.ReadInt(12524))
        Me.Btn5.Name = ResourceStrings.ReadString(16657)
        Me.Btn5.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12528), ResourceBlob.ReadInt(12532))
        Me.Btn5.TabIndex = ResourceBlob.ReadInt(12536)
        Me.Btn5.Tag = ResourceStrings.ReadString(16666)
        Me.Btn5.Text = ResourceStrings.ReadString(16666)
        Me.Btn5.UseVisualStyleBackColor = ResourceBlob.ReadInt(12540) <> 0
        '
        'Btn4
        '
        Me.Btn4.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12544), CType(ResourceBlob.ReadInt(12548), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12552), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12556)))
        Me.Btn4.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12560), ResourceBlob.ReadInt(12564))
        Me.Btn4.Name = ResourceStrings.ReadString(16669)
        Me.Btn4.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12568), ResourceBlob.ReadInt(12572))
        Me.Btn4.TabIndex = ResourceBlob.ReadInt(12576)
        Me.Btn4.Tag = ResourceStrings.ReadString(16678)
        Me.Btn4.Text = ResourceStrings.ReadString(16678)
        Me.Btn4.UseVisualStyleBackColor = ResourceBlob.ReadInt(12580) <> 0
        '
        'Btn3
        '
        Me.Btn3.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12584), CType(ResourceBlob.ReadInt(12588), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12592), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12596)))
        Me.Btn3.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12600), ResourceBlob.ReadInt(12604))
        Me.Btn3.Name = ResourceStrings.ReadString(16681)
        Me.Btn3.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12608), ResourceBlob.ReadInt(12612))
        Me.Btn3.TabIndex = ResourceBlob.ReadInt(12616)
        Me.Btn3.Tag = ResourceStrings.ReadString(16690)
        Me.Btn3.Text = ResourceStrings.ReadString(16690)
        Me.Btn3.UseVisualStyleBackColor = ResourceBlob.ReadInt(12620) <> 0
        '
        'Btn2
        '
        Me.Btn2.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12624), CType(ResourceBlob.ReadInt(12628), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12632), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12636)))
        Me.Btn2.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12640), ResourceBlob.ReadInt(12644))
        Me.Btn2.Name = ResourceStrings.ReadString(16693)
        Me.Btn2.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12648), ResourceBlob.ReadInt(12652))
        Me.Btn2.TabIndex = ResourceBlob.ReadInt(12656)
        Me.Btn2.Tag = ResourceStrings.ReadString(16702)
        Me.Btn2.Text = ResourceStrings.ReadString(16702)
        Me.Btn2.UseVisualStyleBackColor = ResourceBlob.ReadInt(12660) <> 0
        '
        'Btn1
        '
        Me.Btn1.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12664), CType(ResourceBlob.ReadInt(12668), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12672), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12676)))
        Me.Btn1.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12680), ResourceBlob.ReadInt(12684))
        Me.Btn1.Name = ResourceStrings.ReadString(16705)
        Me.Btn1.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12688), ResourceBlob.ReadInt(12692))
        Me.Btn1.TabIndex = ResourceBlob.ReadInt(12696)
        Me.Btn1.Tag = ResourceStrings.ReadString(16714)
        Me.Btn1.Text = ResourceStrings.ReadString(16714)
        Me.Btn1.UseVisualStyleBackColor = ResourceBlob.ReadInt(12700) <> 0
        '
        'BtnBksp
        '
        Me.BtnBksp.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12704), CType(ResourceBlob.ReadInt(12708), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12712), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12716)))
        Me.BtnBksp.Image = My.Resources.Backspace
        Me.BtnBksp.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12720), ResourceBlob.ReadInt(12724))
        Me.BtnBksp.Name = ResourceStrings.ReadString(16717)
        Me.BtnBksp.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12728), ResourceBlob.ReadInt(12732))
        Me.BtnBksp.TabIndex = ResourceBlob.ReadInt(12736)
        Me.BtnBksp.UseVisualStyleBackColor = ResourceBlob.ReadInt(12740) <> 0
        '
        'LblDisplay
        '
        Me.LblDisplay.BackColor = System.Drawing.Color.White
        Me.LblDisplay.BorderStyle = CType(ResourceBlob.ReadInt(12744), System.Windows.Forms.BorderStyle)
        Me.LblDisplay.FlatStyle = CType(ResourceBlob.ReadInt(12748), System.Windows.Forms.FlatStyle)
        Me.LblDisplay.Font = New System.Drawing.Font(ResourceStrings.ReadString(182), ResourceBlob.ReadFloat(12752), CType(ResourceBlob.ReadInt(12756), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt(12760), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt(12764)))
        Me.LblDisplay.Location = New System.Drawing.Point(ResourceBlob.ReadInt(12768), ResourceBlob.ReadInt(12772))
        Me.LblDisplay.Name = ResourceStrings.ReadString(16732)
        Me.LblDisplay.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12776), ResourceBlob.ReadInt(12780))
        Me.LblDisplay.TabIndex = ResourceBlob.ReadInt(12784)
        Me.LblDisplay.Text = ResourceStrings.ReadString(4196)
        Me.LblDisplay.TextAlign = CType(ResourceBlob.ReadInt(12788), System.Drawing.ContentAlignment)
        '
        'NumberPad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceBlob.ReadFloat(12792), ResourceBlob.ReadFloat(12796))
        Me.AutoScaleMode = CType(ResourceBlob.ReadInt(12800), System.Windows.Forms.AutoScaleMode)
        Me.Controls.Add(Me.LblDisplay)
        Me.Controls.Add(Me.BtnNegative)
        Me.Controls.Add(Me.BtnDecimal)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnBksp)
        Me.Controls.Add(Me.Btn0)
        Me.Controls.Add(Me.Btn9)
        Me.Controls.Add(Me.Btn8)
        Me.Controls.Add(Me.Btn7)
        Me.Controls.Add(Me.Btn6)
        Me.Controls.Add(Me.Btn5)
        Me.Controls.Add(Me.Btn4)
        Me.Controls.Add(Me.Btn3)
        Me.Controls.Add(Me.Btn2)
        Me.Controls.Add(Me.Btn1)
        Me.Name = ResourceStrings.ReadString(16753)
        Me.Size = New System.Drawing.Size(ResourceBlob.ReadInt(12804), ResourceBlob.ReadInt(12808))
        Me.ResumeLayout(ResourceBlob.ReadInt(12812) <> 0)

    End Sub

    Friend WithEvents BtnNegative As System.Windows.Forms.Button
    Friend WithEvents BtnDecimal As System.Windows.Forms.Button
    Friend WithEvents BtnClear As System.Windows.Forms.Button
    Friend WithEvents BtnBksp As System.Windows.Forms.Button
    Friend WithEvents Btn0 As System.Windows.Forms.Button
    Friend WithEvents Btn9 As System.Windows.Forms.Button
    Friend WithEvents Btn8 As System.Windows.Forms.Button
    Friend WithEvents Btn7 As System.Windows.Forms.Button
    Friend WithEvents Btn6 As System.Windows.Forms.Button
    Friend WithEvents Btn5 As System.Windows.Forms.Button
    Friend WithEvents Btn4 As System.Windows.Forms.Button
    Friend WithEvents Btn3 As System.Windows.Forms.Button
    Friend WithEvents Btn2 As System.Windows.Forms.Button
    Friend WithEvents Btn1 As System.Windows.Forms.Button
    Friend WithEvents LblDisplay As System.Windows.Forms.Label

End Class
