' Reads hardware identifiers through WMI and string values from the Windows registry, for a form
' whose controls are declared here. The two Get...ID functions each query one WMI class and return
' a trimmed property text. cmdGetValue_Click turns the hive name picked in cboHKey into a root
' handle and passes it, with the key path from txtKey and the value name from txtSubkey, to
' GetRegKeyValue. It then shows the result in lblValue. GetRegKeyValue must open the key, query
' the value's size, read the value and close the key, in that order.
Imports System.Management
Imports Scripting
Namespace ZENMETRO
Partial Friend Class balka
    Inherits System.Windows.Forms.Form

    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents _Text26_0 As System.Windows.Forms.TextBox
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents cboHKey As System.Windows.Forms.ComboBox
    Public WithEvents lblValue As System.Windows.Forms.Label
    Public WithEvents txtSubkey As System.Windows.Forms.TextBox
    Public WithEvents p3 As System.Windows.Forms.PictureBox
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents MS3 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents txtKey As System.Windows.Forms.TextBox
    Public WithEvents TextBox37 As System.Windows.Forms.TextBox
    Public WithEvents TextBox38 As System.Windows.Forms.TextBox
    Public WithEvents TextBox39 As System.Windows.Forms.TextBox
    Public WithEvents _Text7_34 As System.Windows.Forms.TextBox
    Public WithEvents Text26 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents _Text7_35 As System.Windows.Forms.TextBox
    Public WithEvents cmd2 As System.Windows.Forms.Button

    Public Function GetMotherBoardID() As String
        Dim strMotherBoardID As String = String.Empty
        Dim query As New SelectQuery("Win32_BaseBoard")
        Dim search As New ManagementObjectSearcher(query)
        Dim info As ManagementObject
        ' Each returned board overwrites the previous one, so with several boards the last serial
        ' wins; with none the result stays an empty string.
        For Each info In search.Get()
            strMotherBoardID = info("SerialNumber").ToString()

        Next

        strMotherBoardID = Trim(strMotherBoardID)
        Return strMotherBoardID
    End Function

    Public Function GetProcessorID() As String
        Dim strProcessorID As String = String.Empty
        Dim query As New SelectQuery("Win32_processor")
        Dim search As New ManagementObjectSearcher(query)
        Dim info As ManagementObject

        ' As with the board query, the last processor's ID is kept, so a multi-processor machine
        ' yields only one ID.
        For Each info In search.Get()

            strProcessorID = info("processorId").ToString()

        Next


        strProcessorID = Trim(strProcessorID)
        Return strProcessorID
    End Function

    Private Function GetRegKeyValue( _
        ByVal root As Integer, ByVal key_name As String, _
        ByVal subkey_name As String) As String
        Dim key_handle As Integer
        Dim data_type As Integer
        Dim return_value As String
        ' Any runtime error jumps to label 1, then to label 5, ending the function with its return
        ' value unset (Nothing). GoTo 2 skips over that handler path on normal entry.
        On Error GoTo 1
        GoTo 2
1:
        GoTo 5
2:
        If RegOpenKeyEx( _
            root, key_name, 0, _
            1, key_handle _
        ) <> 0 Then
            MsgBox("Error opening key.")
            ' Leaves with Nothing; no handle was opened, so nothing needs closing.
            Exit Function
        End If

        ' Get the value's length.
        Dim length_value As Integer
        ' Passing 0 as the buffer asks only for the stored size, which lands in length_value for
        ' the next call.
        If RegQueryValueEx( _
            key_handle, subkey_name, _
            0, data_type, 0, length_value _
        ) <> 0 Then _
            MsgBox("Error getting subkey length.")

        ' Get the value.
        return_value = Space(length_value)
        If RegQueryValueEx( _
            key_handle, _
            subkey_name, _
            0, data_type, _
            return_value, length_value _
        ) <> 0 Then
            MsgBox("Error getting subkey value.")
        Else
            ' Drops the final character of the buffer, which for a string value holds its
            ' terminating null. If length_value is 0, Len - 1 is -1 and Left raises an error,
            ' which the handler turns into a Nothing result.
            GetRegKeyValue = _
                Strings.Left(return_value, Len(return_value) - 1)
        End If

        ' Close the key.
        If RegCloseKey(key_handle) <> 0 Then
            MsgBox("Error closing key.")
        End If
5:
    End Function


    Private Sub cmdGetValue_Click()
        On Error GoTo 1
        ' Hive text that matches no Case leaves lblValue unchanged; any error skips to the end of
        ' the sub.
        Select Case cboHKey.Text
            Case "HKEY_CLASSES_ROOT"
                lblValue.Text = GetRegKeyValue( _
                    HKEY_CLASSES_ROOT, txtKey.Text, _
                    txtSubkey.Text)
            Case "HKEY_CURRENT_CONFIG"
                lblValue.Text = GetRegKeyValue( _
                    HKEY_CURRENT_CONFIG, txtKey.Text, _
                    txtSubkey.Text)
            Case "HKEY_CURRENT_USER"
                lblValue.Text = GetRegKeyValue( _
                    HKEY_CURRENT_USER, txtKey.Text, _
                    txtSubkey.Text)
            Case "HKEY_LOCAL_MACHINE"
                lblValue.Text = GetRegKeyValue( _
                    HKEY_LOCAL_MACHINE, txtKey.Text, _
                    txtSubkey.Text)
            Case "HKEY_USERS"
                lblValue.Text = GetRegKeyValue( _
                    HKEY_USERS, txtKey.Text, _
                    txtSubkey.Text)
        End Select
1:
    End Sub

    Private Sub qwe()
        ' Appends a line break to each of the three text boxes so later text starts on a new line.
        Text3.Text = Text3.Text + vbCrLf
        Text4.Text = Text4.Text + vbCrLf
        Text6.Text = Text6.Text + vbCrLf
    End Sub
End Class
End Namespace
