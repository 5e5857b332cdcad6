Namespace File_Input_Output
Module FileIO

    ''' <summary>
    ''' Get returns Nothing when the file is missing or any read fails. Set never throws, and
    ''' without Overwrite it leaves an existing file unchanged and drops the value.
    ''' </summary>
    Property File(ByVal FilePath As String, Optional ByVal Overwrite As Boolean = False) As Byte()
        Get
            Dim retData() As Byte = Nothing 'es wird als Returnwert Null festgelegt
            Try
                If IO.File.Exists(FilePath) Then 'dann gehen wir mal weiter
                    Dim RDAT() As Byte 'hier reinschaufeln in das Array wir den Inhalt der File auslesen
                    Dim FI As IO.FileInfo = New IO.FileInfo(FilePath)  'wir erstellen ein Dateiobjekeinfo
                    Dim FS As IO.FileStream 'erstellenstream, in welchem dann ausgelesen wird
                    Dim FLEN As Long 'gröse der File ermitteln und in Variable schreiben
                    FLEN = FI.Length 'as long und FI. welches das accessor des dekalariten objecktes ist muss mann ebend auslesen und hier kriegen wir dann die länge der datei
                    FS = New IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read) 'jetzt eröffnen wir ein New stream und öffnen und zugriff per read
                    Try
                        Dim BR As IO.BinaryReader = New IO.BinaryReader(FS) 'wir lesen wie binär
                        ' A file longer than Integer.MaxValue bytes makes CInt throw, and the Catch
                        ' then returns Nothing.
                        RDAT = BR.ReadBytes(CInt(FLEN)) 'jetzt wird gelsen, und hier über readbyte inhalt und lenge und dann jetzt kommen daten in byte-array
                        BR.Close() 'wieder schliesen
                    Finally
                        FS.Close() 'wieder schliesen
                    End Try
                    retData = RDAT 'jetzt geben wir die gefundene binäre information der funktion zurück
                End If
            Catch ex As Exception
            End Try
            Return retData 'wir geben den inhalt zurück und wird dann in den variablen destilliert und dann verarbeitet was obn drauf steht
        End Get
        Set(ByVal value As Byte())
            ' The delete comes first so that the Exists check below passes and the new bytes
            ' replace the old file.
            If Overwrite Then
                If IO.File.Exists(FilePath) Then
                    IO.File.Delete(FilePath)
                End If
            End If
            Try
                If Not IO.File.Exists(FilePath) Then
                    Dim fs As IO.FileStream = New IO.FileStream(FilePath, IO.FileMode.Create) 'hier erstellen wir mit streamwriter und als binär und schliesen dann weider
                    Try
                        fs.Write(value, 0, value.Length)
                        fs.Flush()
                    Catch
                        Try
                            fs.Close()
                        Catch
                        End Try
                        IO.File.Delete(FilePath)
                    Finally
                        fs.Close()
                    End Try
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property 'wenn wir mit dem ungang von bytes arbeiten, wie binär information, dann arbeitet mann immer mit streams, da gibts keine anderen method die wir nutzen können

    ReadOnly Property FileSTR(ByVal FilePath As String) As String
        Get
            Try
                ' FileShare.ReadWrite lets the text be read while another process holds the file
                ' open for writing. A missing file or any read error returns Nothing.
                Dim myFileStream As New IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                Dim myText As String
                Dim myStreamReader As New IO.StreamReader(myFileStream)
                myText = myStreamReader.ReadToEnd
                myStreamReader.Close()
                myFileStream.Close()
                Return myText
            Catch
                Return Nothing
            End Try
        End Get
    End Property 'wenn wir mit TEXT zu tun haben dann ist es interessant und auch komfortabel mit texten und stream-reader zu arbeiten


    ''' <summary>
    ''' Only appends and never creates. It returns False when the file does not exist or the write
    ''' fails.
    ''' </summary>
    Function AppendByteToFileOnDisk(ByVal FilepathToAppendTo As String, ByRef Content() As Byte) As Boolean
        Dim Done As Boolean = False
        If IO.File.Exists(FilepathToAppendTo) Then
            Try
                Dim FSO As IO.FileStream = New IO.FileStream(FilepathToAppendTo, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite) 'also wir verwenden das append modus neederlegen mit binär und zugriff write und dann bereit machen zum andengen
                FSO.Write(Content, 0, Content.Length) 'den rank schon um die file vorzubereiten
                FSO.Flush()
                FSO.Close()
                Done = True
            Catch ex As Exception
                Done = False
            End Try
        Else
            Return False
        End If
        Return Done
    End Function

    Function Merge2Files2Disk(ByVal File1 As String, ByVal file2 As String, ByVal OutputFile As String) As Boolean
        Dim Done As Boolean = False
        Try
            Dim Data1() As Byte = FileIO.File(File1) 'welches die erste datei ist als byte lesen
            Dim Data2() As Byte = FileIO.File(file2) 'welches die zweite datei ist als byte lesen
            ' Example: 10 and 5 bytes give upper bound 14, so 15 elements. Data2 then starts at
            ' index 10. If either read returned Nothing, Length throws and the result stays False.
            Dim DataOut(Data1.Length + Data2.Length - 1) As Byte
            Data1.CopyTo(DataOut, 0)
            Data2.CopyTo(DataOut, Data1.Length)
            ' Overwrite True replaces any existing output file.
            FileIO.File(OutputFile, True) = DataOut
            ' Success is judged only by the output file existing afterwards.
            Done = IO.File.Exists(OutputFile)
        Catch ex As Exception
        End Try
        Err.Clear()
        Return Done
    End Function

End Module
End Namespace
