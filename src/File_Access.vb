''' <summary>
''' Wraps one text file for line-by-line reads or a whole-text write in Shift_JIS, holding a reader
''' and a writer over the same FileName. Callers set FileName, call FilOpen with a mode, then
''' FileRead or FileWrite, then FilClose; the open, read and write calls report failure as False
''' instead of throwing.
''' </summary>
Public Class File_Access

    Protected pFileName As String = ""
    Protected pDirName As String
    Private StReader As IO.StreamReader
    Private StWriter As IO.StreamWriter

    Public Const FILE_MODE_READ As Integer = 1
    Public Const FILE_MODE_WRITE As Integer = 2

    Public Sub New()

    End Sub

    Public Sub New(ByVal sFile As String)
        pFileName = sFile
    End Sub

    Public Function FilOpen(ByVal lMode As Integer) As Boolean

        Dim lRet As Boolean = False

        Select Case lMode
            Case FILE_MODE_READ

                Try
                    StReader = New System.IO.StreamReader(pFileName, System.Text.Encoding.GetEncoding("Shift_JIS"))

                Catch ex As Exception

                    Exit Function
                End Try


            Case FILE_MODE_WRITE
                Try
                    ' Passing False for append truncates an existing file.
                    StWriter = New System.IO.StreamWriter(pFileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

                Catch ex As Exception

                    Exit Function
                End Try

        End Select

        lRet = True

        FilOpen = lRet


    End Function

    ''' <summary>
    ''' Each Close has its own Try, so when only one stream was ever opened the other's failure is
    ''' swallowed and both closes are still attempted.
    ''' </summary>
    Public Sub FilClose()
        Try
            StReader.Close()

        Catch ex As Exception

        End Try

        Try
            StWriter.Close()

        Catch ex As Exception

        End Try


    End Sub

    Public Function FileRead(ByRef ReadData As String, ByRef iEofFlg As Integer) As Boolean

        Dim lRet As Boolean = False

        Try
            ReadData = StReader.ReadLine()
            ' End of file is signalled by iEofFlg = 1 with a True result; a line read normally
            ' leaves iEofFlg unchanged.
            If ReadData Is Nothing Then
                lRet = True
                iEofFlg = 1
                FileRead = lRet
                Exit Function
            End If

        Catch ex As System.IO.EndOfStreamException

            Exit Function
        Catch ex As System.IO.IOException

            Exit Function
        Catch ex As Exception

            Exit Function
        End Try

        lRet = True
        FileRead = lRet

    End Function

    Public Function FileWrite(ByVal WriteData As String) As Boolean

        Dim lRet As Boolean = False

        Try
            ' No newline is added; the caller supplies any line breaks.
            StWriter.Write(WriteData)
        Catch ex As Exception

            Exit Function
        End Try

        lRet = True
        FileWrite = lRet


    End Function

    Public Property FileName() As String
        Get
            FileName = pFileName

        End Get
        Set(ByVal Value As String)
            pFileName = Value
        End Set
    End Property

End Class
