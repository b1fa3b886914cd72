Imports System.IO.Ports

''' <summary>
''' Serial helpers for the commands to the device on Form1.SerialPort1. Module-level, because
''' Form1, Form5_FW and Parameterlist call them unqualified.
''' </summary>
Module Comport

    'Visual Basic has no such constant
    Public ReadOnly vbEsc As String = Chr(27)

    ''' <summary>
    ''' Sends a command and returns the reply up to CR; "?" when no reply comes, and the control
    ''' that shows the value is marked red.
    ''' </summary>
    Public Function SendCommand(ByVal sCommand As String, ByVal control As Control) As String
        Dim sReply As String = SendCommand(sCommand)
        If sReply = "?" Then control.ForeColor = Color.Red
        Return sReply
    End Function

    ''' <summary>
    ''' Sends a command and returns the reply up to CR; "?" when no reply comes (timeout, closed port).
    ''' </summary>
    Public Function SendCommand(ByVal sCommand As String) As String
        Try
            Form1.SerialPort1.DiscardInBuffer()
            Form1.SerialPort1.Write(sCommand)
            Return Form1.SerialPort1.ReadTo(vbCr)
        Catch ex As Exception
            Return "?"
        End Try
    End Function

End Module
