Imports System.IO

''' <summary>
''' Lists the web pages the program shows (every WebBrowser of its open windows) and writes the
''' chosen one, as it is now, to a file (frmMain's export page link, frmEditCast's WebDebug button).
''' </summary>
Public Class frmWebSelector

    ''' <summary>The browsers behind the list rows, in row order.</summary>
    Private myBrowsers As New List(Of WebBrowser)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmWebSelector_Load(sender As Object, e As EventArgs) Handles Me.Load
        doToggleTopMostV3Player(False)
        recolorMe()
        doFillBrowserList()
    End Sub

    Private Sub frmWebSelector_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the doToggleTopMostV3Player(False) of Load.
        If g_ApplicationExit <= 0 Then doToggleTopMostV3Player(True)
        myBrowsers.Clear()
    End Sub

    Private Sub frmWebSelector_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub

    ''' <summary>One row per WebBrowser of every open window except this one.</summary>
    Private Sub doFillBrowserList()
        lstvBrowsers.Items.Clear()
        myBrowsers.Clear()
        For Each f As Form In Application.OpenForms
            If f Is Me OrElse f.IsDisposed Then Continue For
            Dim found As New List(Of WebBrowser)
            findBrowsers(f, found)
            For Each wb As WebBrowser In found
                Dim l As ListViewItem = lstvBrowsers.Items.Add(f.Name)
                l.SubItems.Add(wb.Name)
                l.SubItems.Add(getBrowserPage(wb))
                myBrowsers.Add(wb)
            Next
        Next
        cbSaveToFile.Enabled = False
        If lstvBrowsers.Items.Count > 0 Then lstvBrowsers.Items(0).Selected = True
    End Sub

    Private Sub findBrowsers(ByVal parent As Control, ByRef found As List(Of WebBrowser))
        For Each c As Control In parent.Controls
            If TypeOf c Is WebBrowser Then
                found.Add(CType(c, WebBrowser))
            ElseIf c.HasChildren Then
                findBrowsers(c, found)
            End If
        Next
    End Sub

    Private Function getBrowserPage(ByVal wb As WebBrowser) As String
        Try
            If Not IsNothing(wb.Url) Then Return wb.Url.ToString
        Catch ex As Exception
        End Try
        Return "(no page)"
    End Function

    ''' <summary>
    ''' The page as it stands: the live document when the browser has one (script changes
    ''' included), else the generated page file it shows, else the text it was given.
    ''' </summary>
    Private Function getBrowserHTML(ByVal wb As WebBrowser) As String
        Try
            If Not IsNothing(wb.Document) Then
                Dim els As HtmlElementCollection = wb.Document.GetElementsByTagName("HTML")
                If els.Count > 0 Then Return els(0).OuterHtml
            End If
        Catch ex As Exception
        End Try
        Try
            If Not IsNothing(wb.Url) AndAlso wb.Url.IsFile AndAlso File.Exists(wb.Url.LocalPath) Then
                Return File.ReadAllText(wb.Url.LocalPath)
            End If
        Catch ex As Exception
        End Try
        Try
            Return "" & wb.DocumentText
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Private Sub lstvBrowsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstvBrowsers.SelectedIndexChanged
        cbSaveToFile.Enabled = lstvBrowsers.SelectedIndices.Count > 0
    End Sub

    Private Sub lstvBrowsers_DoubleClick(sender As Object, e As EventArgs) Handles lstvBrowsers.DoubleClick
        If lstvBrowsers.SelectedIndices.Count > 0 Then doSaveSelectedPage()
    End Sub

    Private Sub cbSaveToFile_Click(sender As Object, e As EventArgs) Handles cbSaveToFile.Click
        doSaveSelectedPage()
    End Sub

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        Close()
    End Sub

    Private Sub doSaveSelectedPage()
        If lstvBrowsers.SelectedIndices.Count = 0 Then Exit Sub
        Dim idx As Integer = lstvBrowsers.SelectedIndices(0)
        If idx >= myBrowsers.Count Then Exit Sub
        Dim wb As WebBrowser = myBrowsers(idx)

        Dim html As String = getBrowserHTML(wb)
        If html.Trim.Length = 0 Then
            frmEZFPMessageBox.showEZFPMsgBox("This browser shows no page", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
            Exit Sub
        End If

        With SaveFileDialog1
            .InitialDirectory = LocalAppDataFolder
            .FileName = stripInvalidFileChars(lstvBrowsers.Items(idx).Text & "_" & wb.Name, True, False) & ".htm"
            If .ShowDialog(Me) = DialogResult.OK AndAlso .FileName.Trim.Length > 0 Then
                Try
                    File.WriteAllText(.FileName, html, System.Text.Encoding.UTF8)
                    If Not frmNotification.ShowNotification("Web page saved", .FileName, False) Then
                        frmEZFPMessageBox.showEZFPMsgBox("Web page saved: " & .FileName, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
                    End If
                Catch ex As Exception
                    frmEZFPMessageBox.showEZFPMsgBox("Error saving web page: " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
                End Try
            End If
        End With
    End Sub
End Class
