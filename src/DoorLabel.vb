''' <summary>
''' Holds printer command templates for door tags and fills one in with item data. Each template is
''' a ZPL script between ^XA and ^XZ that prints text and a Code 39 barcode and writes one field to
''' the RFID tag as hex. BuildLabelFormat picks a layout from its dpm argument and replaces command
''' prefix characters in the inputs with spaces. It then inserts the inputs and the current date
''' through String.Format, and returns Nothing if anything fails.
''' </summary>
Public Class DoorLabel
    ''' <summary>
    ''' In this template, {0} prints in large type and as the barcode, {1} is a centered one-line
    ''' description, and {2} goes to the RFID write; BuildLabelFormat's default layout is this same
    ''' text.
    ''' </summary>
    Public Const TEMPLATE As String = "^XA" & vbCrLf & "^FT49,138^A0N,133,187^FD{0}^FS" & vbCrLf & "^BY2,3,227^FT860,255^B3N,N,,N,N" & vbCrLf & "^FD{0}^FS" & vbCrLf & "^FT30,222^FB840,1,,C^ABN,55,21^FD{1}^FS" & vbCrLf & "^FT169,281^A0N,29,28^FD""Please Remove This Tag After Cabinet Installation""^FS" & vbCrLf & "^RS8,B10,200,1" & vbCrLf & "^RFW,H,1,14,1^FD{2}^FS" & vbCrLf & "^PQ1,0,1,Y" & vbCrLf & "^XZ"
    ''' <summary>
    ''' {0} is written to the RFID tag, {1} is the centered description, and {2} prints as text and
    ''' as the barcode.
    ''' </summary>
    Public Const TEMPLATE_NO_DATE As String = "^XA" & vbCrLf & "^RS8,B10,200,1" & vbCrLf & "^RFW,H,1,14,1^FD{0}^FS" & vbCrLf & "^FT10,212^FB825,1,,C^ABN,55,21^FD{1}^FS" & vbCrLf & "^FT830,175^A0N,58,84^FD{2}^FS" & vbCrLf & "^BY2,3,60^FT850,245^B3N,N,,N,N" & vbCrLf & "^FD{2}^FS" & vbCrLf & "^PQ1,0,1,Y" & vbCrLf & "^XZ"
    ''' <summary>
    ''' Same slots as TEMPLATE_NO_DATE with the description raised, plus {3} as a small centered
    ''' line beneath it.
    ''' </summary>
    Public Const TEMPLATE_WITH_DATE As String = "^XA" & vbCrLf & "^RS8,B10,200,1" & vbCrLf & "^RFW,H,1,14,1^FD{0}^FS" & vbCrLf & "^FT10,193^FB825,1,,C^ABN,55,21^FD{1}^FS" & vbCrLf & "^FT830,175^A0N,58,84^FD{2}^FS" & vbCrLf & "^BY2,3,60^FT850,245^B3N,N,,N,N" & vbCrLf & "^FD{2}^FS" & vbCrLf & "^FT10,240^FB828,1,,C^ABN,25,21^FD{3}^FS" & vbCrLf & "^PQ1,0,1,Y" & vbCrLf & "^XZ"

    'NEW LABEL
    Public Const TEMPLATE_PRIVOMEX_SUPPLIED As String = "^XA^RS8,,,1,,,,3^RFW,H,1,14,1^FD{0}^FS^FT0,170^FB775,1,,C^A0N,42,40^FD{1}^FS^FT775,170^FB230,1,,C^A0N,42,40^FD{2}^FS^BY4,3,60^FT100,245^B3N,N,,N,N^FD{2}^FS^FT1005,170^FB195,1,,C^A0N,42,40^FD{3}^FS^HL^XZ"
    ''' <summary>
    ''' Same four slots as the template above, with smaller coordinates, fonts and barcode for a
    ''' lower-resolution printhead.
    ''' </summary>
    Public Const TEMPLATE_PRIVOMEX_SUPPLIED_203DPI As String = "^XA^RS8,,,1,,,,3^RFW,H,1,14,1^FD{0}^FS^FT0,40^FB530,1,,C^A0N,28,26^FD{1}^FS^FT525,40^FB150,1,,C^A0N,28,26^FD{2}^FS^BY3,3,40^FT50,90^B3N,N,,N,N^FD{2}^FS^FT680,40^FB132,1,,C^A0N,28,26^FD{3}^FS^HL^XZ"

    ''' <summary>
    ''' Only dpm 8 changes the layout; 12 and any other value, such as 10, keep the default, where
    ''' TagId is printed and barcoded and ItemNumber is written to RFID. With dpm 8 the roles swap:
    ''' TagId goes to RFID, ItemNumber is printed and barcoded, and the date fills {3}.
    ''' </summary>
    Public Shared Function BuildLabelFormat(TagId As String, ItemDescription As String, ItemNumber As String, dpm As Integer) As String
        Dim template As String = "^XA" & vbCrLf & "^FT49,138^A0N,133,187^FD{0}^FS" & vbCrLf & "^BY2,3,227^FT860,255^B3N,N,,N,N" & vbCrLf & "^FD{0}^FS" & vbCrLf & "^FT30,222^FB840,1,,C^ABN,55,21^FD{1}^FS" & vbCrLf & "^FT169,281^A0N,29,28^FD""Please Remove This Tag After Cabinet Installation""^FS" & vbCrLf & "^RS8,B10,200,1" & vbCrLf & "^RFW,H,1,14,1^FD{2}^FS" & vbCrLf & "^PQ1,0,1,Y" & vbCrLf & "^XZ"
        Try
            Select Case dpm
                Case 8
                    template = "^XA" & vbCrLf & "^RS8,,,1,,,,3" & vbCrLf & "^RFW,H,1,14,1^FD{0}^FS" & vbCrLf & "^FT30,72^FB346,1,,C^A0N,28,26^FD{1}^FS" & vbCrLf & "^FT375,72^FB570,1,,C^A0N,28,26^FD{2}^FS" & vbCrLf & "^BY3,3,40^FT32,122^B3N,N,,N,N" & vbCrLf & "^FD{2}^FS" & vbCrLf & "^FT840,72^FB110,1,,C^A0N,28,26^FD{3}^FS" & vbCrLf & "^PQ1,0,1,Y" & vbCrLf & "^XZ"
                Case 12
                    template = "^XA" & vbCrLf & "^FT49,138^A0N,133,187^FD{0}^FS" & vbCrLf & "^BY2,3,227^FT860,255^B3N,N,,N,N" & vbCrLf & "^FD{0}^FS" & vbCrLf & "^FT30,222^FB840,1,,C^ABN,55,21^FD{1}^FS" & vbCrLf & "^FT169,281^A0N,29,28^FD""Please Remove This Tag After Cabinet Installation""^FS" & vbCrLf & "^RS8,B10,200,1" & vbCrLf & "^RFW,H,1,14,1^FD{2}^FS" & vbCrLf & "^PQ1,0,1,Y" & vbCrLf & "^XZ"
            End Select
            ' Caret and tilde start ZPL commands, so each one in the data becomes a space to keep
            ' it from cutting the field short. A null argument throws here and lands in the Catch.
            ' The date fills {3} only where a layout uses it, and "/" in the format becomes the
            ' current culture's date separator.
            Dim res As String = String.Format(template, TagId.Replace("^"c, " "c).Replace("~"c, " "c), ItemDescription.Replace("^"c, " "c).Replace("~"c, " "c), ItemNumber.Replace("^"c, " "c).Replace("~"c, " "c), Date.Now.ToString("MM/dd/yyyy"))
            Return res
        Catch ex As Exception
            ' Callers get Nothing for any failure and must check for it before sending the result
            ' to a printer.
            Return Nothing
        End Try
    End Function
End Class
