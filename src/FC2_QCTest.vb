' Lets the user pick a .bmp file, reads its bytes and passes them to the native FC2_QualityCheck
' routine, then shows the four integers it returns. Button1_Click carries the whole path from the
' file dialog to the text boxes, and a nonzero return shows the routine's error buffer instead.
Imports System.Runtime.InteropServices
Imports System.IO

Module FC2_Declarations

    ''' <summary>
    ''' The four ByRef integers are outputs, and ErrMsg is a buffer the caller allocates, with
    ''' ErrMsgLen giving its size.
    ''' </summary>
    Declare Function FC2_QualityCheck Lib "FC2_QualityCheck.dll" ( _
      ByVal bmpBuffer() As Byte, ByVal bmpLen As Integer, _
      ByRef QualityScore As Integer, ByRef MinutiaCount As Integer, _
      ByRef CoreCount As Integer, ByRef DeltaCount As Integer, _
      ByVal ErrMsg() As Byte, ByVal ErrMsgLen As Integer) As Integer
End Module

Public Class FC2_QCTest

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim retVal As Integer
        Dim msgStr As String
        Dim pictureName As String
        Dim pictureBuf() As Byte
        Dim pictureLen As Integer
        Dim reader As BinaryReader
        Dim qualityScore, core, delta, minutiaCount As Integer
        Dim errMsg() As Byte

        msgStr = ""
        For i As Integer = 1 To 256
            msgStr = msgStr & " "
        Next


        ' ReDim takes an upper bound, so this makes 257 bytes, but only 256 are offered to the
        ' native call.
        ReDim errMsg(256)

        TxtQuality.Text = ""
        TxtMinutiae.Text = ""
        TxtCore.Text = ""
        TxtDelta.Text = ""

        OpenFileDialog.FilterIndex = 0
        OpenFileDialog.Filter = "Bitmap files(*.bmp)|*.bmp"

        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            pictureName = OpenFileDialog.FileName
            Try
                ' FileShare.ReadWrite lets the file open even while another process is writing to
                ' it.
                reader = New BinaryReader(File.Open(pictureName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Catch ex As Exception
                MsgBox("ERROR: " & ex.ToString)
                Return
            End Try

            pictureLen = CInt(reader.BaseStream.Length)
            ' Upper bound pictureLen gives one byte more than the file, and the extra byte is not
            ' counted in the length passed on.
            ReDim pictureBuf(pictureLen)
            reader.Read(pictureBuf, 0, pictureLen)
            reader.Close()

            ' The four output values are only shown when retVal is 0.
            retVal = FC2_QualityCheck(pictureBuf, pictureLen, qualityScore, _
                minutiaCount, core, delta, errMsg, 256)
            If retVal <> 0 Then
                msgStr = ""
                ' Each byte becomes one character, so all 256 bytes are shown, including any zero
                ' padding after the text.
                For j As Integer = 0 To 255
                    msgStr = msgStr + ChrW(errMsg(j))
                Next

                MsgBox((retVal.ToString & " " & msgStr), , "ERROR")
                Return
            Else
                TxtQuality.Text = qualityScore.ToString
                TxtMinutiae.Text = minutiaCount.ToString
                TxtCore.Text = core.ToString
                TxtDelta.Text = delta.ToString
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()

    End Sub
End Class
