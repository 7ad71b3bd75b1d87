''' <summary>
''' Font picker control with three combo boxes for family, size and weight, and a label whose text
''' is exposed as fontTitle. The constructor fills the lists, and init shows the given values and
''' also keeps them in private fields that the shown code never reads back. getFontConfig reads the
''' current combo text, substitutes defaults for blank entries and joins the parts as
''' "family;size;weight". The single getters return the raw text without any defaults.
''' </summary>
Public Class ezfpFontSelection

#Region "properties"
    Private _fontName As String
    Private _fontSize As Integer
    Private _fontWeight As String
    <System.ComponentModel.Category("Default"), _
   System.ComponentModel.Description("Font Title."), _
   System.ComponentModel.Browsable(True)> _
    Property fontTitle() As String
        Get
            Return lblFontSelection.Text
        End Get
        Set(ByVal value As String)
            lblFontSelection.Text = value
        End Set
    End Property
#End Region

#Region "public methods"

    Public Sub init(fontName As String, fontSize As Integer, fontWeight As String)

        cmboFontFamily.Text = fontName
        ' The Integer is implicitly converted to its text, so 14 shows as "14".
        cmboFontSize.Text = fontSize
        cmboFontWeight.Text = fontWeight

        'set the global values
        _fontName = fontName
        _fontSize = fontSize
        _fontWeight = fontWeight
    End Sub

    Public Function getFontConfig() As String
        Dim fn As String = cmboFontFamily.Text
        If IsNothing(fn) Then
            fn = ""
        End If
        ' Whitespace-only text counts as blank, but non-blank text is kept untrimmed in the
        ' result.
        If fn.Trim.Length = 0 Then
            fn = "Arial"
        End If
        'return full font configuration string
        Dim fs As String = cmboFontSize.Text
        If IsNothing(fs) Then fs = ""
        If fs.Trim.Length = 0 Then
            fs = "14"
        End If
        Dim fw As String = cmboFontWeight.Text
        If IsNothing(fw) Then fw = ""
        If fw.Trim.Length = 0 Then
            fw = "normal"
        End If
        ' Only the weight is lowercased, so a blank family, size "16" and weight "Bold" give
        ' "Arial;16;bold".
        fw = fw.ToLower

        Return fn & ";" & fs & ";" & fw
    End Function

    Public Function getFontName() As String
        Return cmboFontFamily.Text
    End Function

    Public Function getFontSize() As Integer
        ' The Text is implicitly converted to Integer, so empty or non-numeric text makes the
        ' conversion throw.
        Return cmboFontSize.Text
    End Function

    Public Function getFontWeight() As String
        Return cmboFontWeight.Text
    End Function

#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        cmboFontFamily.Items.Clear()
        cmboFontFamily.Items.Add("Arial")
        cmboFontFamily.Items.Add("Calibri")
        cmboFontFamily.Items.Add("Geneva")
        cmboFontFamily.Items.Add("Helvetica")
        cmboFontFamily.Items.Add("Oswald")
        cmboFontFamily.Items.Add("Roboto Condensed")
        cmboFontFamily.Items.Add("sans-serif")
        cmboFontFamily.Items.Add("Tahoma")
        cmboFontFamily.Items.Add("Verdana")

        cmboFontSize.Items.Clear()
        ' Step 2 adds 13 Integer items: 8, 10, and so on up to 32.
        For i As Integer = 8 To 32 Step 2
            cmboFontSize.Items.Add(i)
        Next i

        cmboFontWeight.Items.Clear()
        cmboFontWeight.Items.Add("bold")
        cmboFontWeight.Items.Add("normal")



    End Sub

End Class
