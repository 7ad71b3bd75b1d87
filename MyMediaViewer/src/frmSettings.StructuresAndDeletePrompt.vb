' Saves settings-form checkbox changes with setConfigValueByParam, and the two image options also
' copy the new value into global EZFP_ flags. Each handler does nothing while bypassUpdateConfig
' is True, so changes made then touch neither config nor flags. Checking the
' never-prompt-on-delete option first calls confirmAlwaysConfirmDelete. If the user declines, the
' box is unchecked again, along with its counterpart on frmEZFPProcessFiles when that form is
' visible. The file also declares a marshaling layout for the native tree-view item and two
' private parameter structures.
Option Explicit On

Imports System.Runtime.InteropServices
Imports Ionic.Zip
Imports WMPLib
Imports System.Security.Permissions
Imports SharpCompress.Archive
Imports SharpCompress.Common
Imports System.Drawing.Imaging
Imports Newtonsoft.Json
Imports SharpCompress
Imports System.Runtime.InteropServices.ComTypes

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region " Windows API "
		''' <summary>
		''' Field order and types mirror the native tree-view item, so reordering or retyping a
		''' field would shift every later offset when marshaled. With CharSet.Auto the LPTStr text
		''' marshals as a wide string on Unicode Windows.
		''' </summary>
		<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto, pack:=8)> _
	 Private Structure TVITEM
        Dim mask As Integer
        Dim hItem As IntPtr
        Dim state As Integer
        Dim stateMask As Integer
        <MarshalAs(UnmanagedType.LPTStr)> Dim lpszText As String
        Dim cchTextMax As Integer
        Dim iImage As Integer
        Dim iSelectedImage As Integer
        Dim cChildren As Integer
        Dim lParam As IntPtr
	End Structure
#End Region
	''' <summary>
	''' Groups a tree node's flags (category, children, top level, validity) so they can be passed
	''' as one value.
	''' </summary>
	Private Structure EZFPFolderParams
        Dim activeNode As String
        Dim categoryName As String
        Dim nodeText As String
        Dim isCategory As Boolean
        Dim hasChildren As Boolean
        Dim isTopLevel As Boolean
		Dim isValidFolder As Boolean
	End Structure
	
    Private Structure moveVideoThumbnailParams
        Dim movingVideoThumbnails As Integer
        Dim cmd As Integer
        Dim config As String
	End Structure
	
    Private Sub chkImageMemoryFlush_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImageMemoryFlush.CheckedChanged
        If (Not bypassUpdateConfig) Then
            setConfigValueByParam("imagememoryflush", chkImageMemoryFlush.Checked)
            ' Config and the global flag are updated together, so both hold the same value after
            ' each change.
            EZFP_IMAGE_MEMORY_FLUSH = chkImageMemoryFlush.Checked
        End If
    End Sub

    Private Sub chkUseEazyImageThumbnailGenerator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseEazyImageThumbnailGenerator.CheckedChanged
        If (Not bypassUpdateConfig) Then
            setConfigValueByParam("imagethumbnailseparateprocess", chkUseEazyImageThumbnailGenerator.Checked)
            EZFP_IMAGE_THUMBNAIL_SEPARATE_PROCESS = chkUseEazyImageThumbnailGenerator.Checked
        End If
    End Sub

    ''' <summary>
    ''' Only the config value is stored; no global flag mirrors this option.
    ''' </summary>
    Private Sub chkInstallAdultPlugin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInstallAdultPlugin.CheckedChanged
        If (Not bypassUpdateConfig) Then
            setConfigValueByParam("installadultplugin", chkInstallAdultPlugin.Checked)
        End If
    End Sub

    Private Sub chkInstallKLite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInstallKLite.CheckedChanged
        If (Not bypassUpdateConfig) Then
            setConfigValueByParam("installkliteplugin", chkInstallKLite.Checked)
        End If
    End Sub
    Private Sub chkAutoDownloadCastInfo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoDownloadCastInfo.CheckedChanged
        If (Not bypassUpdateConfig) Then
            setConfigValueByParam("autodownloadcastinfo", chkAutoDownloadCastInfo.Checked)
        End If
    End Sub

	Private Sub chkIncognitoHyperlinks_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncognitoHyperlinks.CheckedChanged
        If (Not bypassUpdateConfig) Then
            setConfigValueByParam("incognitohyperlinks", chkIncognitoHyperlinks.Checked)
        End If
    End Sub

    Private Sub chkNeverPromptOnDelete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNeverPromptOnDelete.CheckedChanged
		If (Not bypassUpdateConfig) Then
			If (chkNeverPromptOnDelete.Checked) Then
				' The confirmdelete key is written True only when the user confirms; a declined
				' prompt leads to False.
				If (confirmAlwaysConfirmDelete()) Then
					setConfigValueByParam("confirmdelete", True)
				Else
					' Setting Checked to False inside its own CheckedChanged handler raises the
					' event again. That nested call takes the Else branch and writes False, and
					' the write below then repeats it.
					chkNeverPromptOnDelete.Checked = False
					' Keeps the delete-without-prompt box on the processing form in step, but only
					' while that form is shown.
					If (frmEZFPProcessFiles.Visible) Then
						frmEZFPProcessFiles.chkDeleteNoPrompt.Checked = False
					End If
					setConfigValueByParam("confirmdelete", False)
				End If
			Else
				setConfigValueByParam("confirmdelete", False)
			End If
		End If
	End Sub

	Public Function confirmAlwaysConfirmDelete() As Boolean
		Dim retVal As Boolean = False
		' The dialog is owned by frmEZFPProcessFiles when it is visible, otherwise by this form.
		' Only a Yes answer makes the function return True; any other result leaves it False.
		If (frmEZFPMessageBox.showEZFPMsgBox("Never prompt when deleting media?", _
												 MsgBoxStyle.Question, _
												 MsgBoxStyle.YesNo, _
												 "EazyFlixPix", _
												 "", _
												 False, _
												 False, _
												 If(frmEZFPProcessFiles.Visible, frmEZFPProcessFiles, Me), _
												 0, _
												 "", _
												 False, _
												 0, _
												 False, _
												 0, _
												 Nothing, _
												 False, _
												 False, _
												 Nothing, _
												 False, _
												 "", _
												 False, _
												 False, _
												 "", _
												 False, _
												 False, _
												 False, _
												 True) _
									   = MsgBoxResult.Yes) Then
			retVal = True
		End If
		Return retVal
	End Function
End Class
