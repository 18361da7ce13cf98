Imports System
Imports System.IO
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports System.Reflection
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections.Specialized

''' <summary>
''' Groups the program's shared helpers into nested classes that work independently of one another.
''' Communicate moves objects to and from files with the SOAP or XML serializers, and
''' AssemblyExposer reads name, version and attribute text from the assembly that defines a given
''' type. Evvetia derives a DES key from a string, uses it to encrypt or decrypt every file in the
''' reports/ and groups/ folders, and then records the outcome in the Security table. Util covers
''' free disk space, embedded resources, OS detection and the extension list. RegistrationLogic
''' keeps a numeric key under the current user's registry, and checks or generates keys with the
''' same digit-sum and step rules.
''' </summary>
Public Module Core
    ''' <summary>
    ''' Static wrappers around the SOAP and XML serializers; each method opens its own FileStream
    ''' and closes it before returning.
    ''' </summary>
    Public Class Communicate
        ''' <summary>
        ''' Opens an existing file, so a missing file throws before any deserialization; the caller
        ''' must cast the returned Object to the type that was saved.
        ''' </summary>
        Public Shared Function GetSOAP(ByVal FileName As String) As Object
            Dim Obj As Object
            Dim FS As New FileStream(FileName, FileMode.Open)

            Dim SoapF As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter
            Obj = SoapF.Deserialize(FS)
            FS.Close()

            Return Obj
        End Function

        ''' <summary>
        ''' FileMode.Create replaces any existing file of that name, so the output never keeps
        ''' leftover bytes from an earlier, longer file.
        ''' </summary>
        Public Shared Sub PutSOAP(ByVal _Object As Object, ByVal FileName As String)
            ' Creates a new file.
            Dim outputFile As New System.IO.FileStream(FileName, System.IO.FileMode.Create)

            ' Creates a new SoapFormatter.
            Dim soapFormatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter()

            ' The serialization process converts the Object into a SOAP Format and 
            ' stores it in a file.
            soapFormatter.Serialize(outputFile, _Object)

            ' Closes the file used to store the serialized object.
            outputFile.Close()
        End Sub

        ''' <summary>
        ''' Always writes to "test.xml" in the current directory, whatever type is passed; the
        ''' serializer is built from the runtime type of _Object.
        ''' </summary>
        Public Shared Sub PutXML(ByVal _Object As Object)
            Dim X As New System.Xml.Serialization.XmlSerializer(_Object.GetType) ' Get the type and instantiate it
            Dim FS As New FileStream("test.xml", FileMode.Create) ' Open a connection to an external file
            X.Serialize(FS, _Object) ' Copy _object into the external file
            FS.Close() ' Close the connection to the external file
        End Sub

        ''' <summary>
        ''' _Object is only a template: its runtime type tells the XmlSerializer what to build, and
        ''' a new instance read from FileName is returned.
        ''' </summary>
        Public Shared Function GetXML(ByVal FileName As String, ByVal _Object As Object) As Object
            Dim X As New System.Xml.Serialization.XmlSerializer(_Object.GetType)
            Dim FS As New FileStream(FileName, FileMode.Open)
            Dim o As Object
            Try
                o = X.Deserialize(FS)
            Finally
                FS.Close()
            End Try
            Return o
        End Function
    End Class

    ''' <summary>
    ''' Every property reads from the assembly that contains the type given to the constructor, not
    ''' from the calling assembly.
    ''' </summary>
    Public Class AssemblyExposer
        Private myType As Type

        ' Instantiating this class will automatically populate it with info
        Public Sub New(ByRef meType As Type)
            myType = meType
        End Sub

        Public ReadOnly Property AsmName() As String
            Get
                Return myType.Assembly.GetName().Name
            End Get
        End Property

        Public ReadOnly Property AsmFQName() As String
            Get
                Return myType.Assembly.GetName().FullName
            End Get
        End Property

        Public ReadOnly Property CodeBase() As String
            Get
                Return myType.Assembly.CodeBase
            End Get
        End Property

        ''' <summary>
        ''' This getter and the four that follow take the first attribute of their kind; if the
        ''' assembly carries no such attribute, cAtts is empty and cAtts(0) throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Public ReadOnly Property Copyright() As String
            Get
                Dim attType As Type = GetType(System.Reflection.AssemblyCopyrightAttribute)
                Dim cAtts() As Object = myType.Assembly.GetCustomAttributes(attType, False)
                Dim cAtt As System.Reflection.AssemblyCopyrightAttribute

                cAtt = CType(cAtts(0), System.Reflection.AssemblyCopyrightAttribute)
                Return cAtt.Copyright
            End Get
        End Property

        Public ReadOnly Property Company() As String
            Get
                Dim attType As Type = GetType(System.Reflection.AssemblyCompanyAttribute)
                Dim cAtts() As Object = myType.Assembly.GetCustomAttributes(attType, False)
                Dim cAtt As System.Reflection.AssemblyCompanyAttribute

                cAtt = CType(cAtts(0), System.Reflection.AssemblyCompanyAttribute)
                Return cAtt.Company
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Dim attType As Type = GetType(System.Reflection.AssemblyDescriptionAttribute)
                Dim cAtts() As Object = myType.Assembly.GetCustomAttributes(attType, False)
                Dim cAtt As System.Reflection.AssemblyDescriptionAttribute

                cAtt = CType(cAtts(0), System.Reflection.AssemblyDescriptionAttribute)
                Return cAtt.Description
            End Get
        End Property

        Public ReadOnly Property Product() As String
            Get
                Dim attType As Type = GetType(System.Reflection.AssemblyProductAttribute)
                Dim cAtts() As Object = myType.Assembly.GetCustomAttributes(attType, False)
                Dim cAtt As System.Reflection.AssemblyProductAttribute

                cAtt = CType(cAtts(0), System.Reflection.AssemblyProductAttribute)
                Return cAtt.Product
            End Get
        End Property

        Public ReadOnly Property Title() As String
            Get
                Dim attType As Type = GetType(System.Reflection.AssemblyTitleAttribute)
                Dim cAtts() As Object = myType.Assembly.GetCustomAttributes(attType, False)
                Dim cAtt As System.Reflection.AssemblyTitleAttribute

                cAtt = CType(cAtts(0), System.Reflection.AssemblyTitleAttribute)
                Return cAtt.Title
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return myType.Assembly.GetName().Version.ToString()
            End Get
        End Property
    End Class

    ' Define the source and destination files in the sub calls
    Public Class Evvetia
        ''' <summary>
        ''' Added to each character code by EncryptPassword and subtracted by DecryptPassword; both
        ''' methods must use the same value or stored hashes no longer round-trip.
        ''' </summary>
        Private Const HashValue As Integer = 5150
        ''' <summary>
        ''' Password is hashed into the Security table by ApplySecurity; Encryption gates all the
        ''' work in ApplySecurity and RemoveSecurity.
        ''' </summary>
        Public Password As String
        Public Encryption As Boolean
        ''' <summary>
        ''' The 8-byte DES key filled by CreateKey; Encrypt and Decrypt both read it, so files can
        ''' only be decrypted by an instance built from the same key string.
        ''' </summary>
        Private TheKey(7) As Byte
        ''' <summary>
        ''' Initialization vector passed along with TheKey to every encryptor and decryptor; it must
        ''' match between encryption and decryption.
        ''' </summary>
        Private Vector() As Byte = {&H12, &H44, &H16, &HEE, &H88, &H15, &HDD, &H41}
        ''' <summary>
        ''' Raised with a progress message; Append is False for phase headings such as "Beginning
        ''' encryption ..." and True for per-file lines.
        ''' </summary>
        Public Event CheckPoint(ByVal Message As String, ByVal Append As Boolean)

        ''' <summary>
        ''' The key is derived once here; calling CreateKey again later changes the key used by
        ''' every later Encrypt and Decrypt call.
        ''' </summary>
        Public Sub New(ByVal Key As String)
            CreateKey(Key)
        End Sub

        ''' <summary>
        ''' Turns each character into its code plus HashValue, joined by dots: "Hi" gives 72+5150
        ''' and 105+5150, i.e. "5222.5255". An empty string gives "", and any exception is
        ''' swallowed, leaving whatever was built so far.
        ''' </summary>
        Public Shared Function EncryptPassword(ByVal pass As String) As String
            EncryptPassword = ""
            Dim i As Integer
            Dim intTemp As Integer
            Try
                For i = 0 To pass.Length - 1
                    intTemp = AscW(pass(i)) + HashValue
                    EncryptPassword &= intTemp.ToString & "."
                Next
                EncryptPassword = EncryptPassword.TrimEnd("."c)
            Catch e As Exception
            End Try
        End Function

        ''' <summary>
        ''' Reverses EncryptPassword: "5222.5255" splits into 5222 and 5255, minus 5150 gives 72 and
        ''' 105, i.e. "Hi".
        ''' </summary>
        Public Shared Function DecryptPassword(ByVal Encrypted As String) As String
            DecryptPassword = ""
            ' Create an array of strings
            Dim strArray() As String
            Dim strNumber As String
            Try
                ' An empty input yields one empty part, and Integer.Parse("") throws. The Catch
                ' then returns the result built so far, which here is "".
                strArray = Encrypted.Split(New [Char]() {"."c})

                For Each strNumber In strArray
                    ' A non-numeric part stops decoding at that point and returns only the
                    ' characters decoded before it.
                    DecryptPassword &= ChrW(Integer.Parse(strNumber) - HashValue).ToString
                Next
            Catch e As Exception
            End Try
        End Function

        ''' <summary>
        ''' Builds the key from at most the first 8 characters, ASCII-encoded into an 8-byte buffer,
        ''' SHA-1 hashed, with the first 8 hash bytes kept as the DES key.
        ''' </summary>
        Public Sub CreateKey(ByVal strKey As String)
            ' Characters past the eighth are dropped, so "abcdefgh" and "abcdefghXYZ" produce the
            ' same key.
            If strKey.Length > 8 Then strKey = strKey.Substring(0, 8)
            Dim byteTemp(7) As Byte
            ' Convert the pass to ascii
            Dim ascTemp As New ASCIIEncoding()
            Dim intLength As Integer = strKey.Length
            ' A shorter key fills only the front of byteTemp; "abc" hashes the bytes 97, 98, 99
            ' followed by five zero bytes.
            ascTemp.GetBytes(strKey, 0, intLength, byteTemp, 0)
            ' Hash it into an 8 character key
            Dim shaTemp As New SHA1CryptoServiceProvider()
            ' SHA-1 yields 20 bytes and DES takes 8, so only bytes 0 to 7 are copied into TheKey.
            Dim byteHash() As Byte = shaTemp.ComputeHash(byteTemp)
            For intCounter As Integer = 0 To 7
                TheKey(intCounter) = byteHash(intCounter)
            Next
        End Sub

        ' Encrypt a file - requires a source and dest file name
        Public Function Encrypt(ByVal inName As String, ByVal outName As String) As Boolean
            ' Streams inName through a DES encryptor into outName in chunks of up to 4096 bytes.
            ' Returns True on success; on any exception it shows the message and returns False.
            Dim fsInput, fsOutput As System.IO.FileStream
            Try
                Dim bOut() As Byte = New [Byte](4096) {}
                Dim lngFleLgth As Long
                fsInput = New System.IO.FileStream(inName, FileMode.Open, FileAccess.Read)
                fsOutput = New System.IO.FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
                ' OpenOrCreate does not truncate an existing file, so SetLength(0) clears it;
                ' otherwise a shorter ciphertext would leave old trailing bytes.
                fsOutput.SetLength(0)
                Dim intBytesRead, intPosition As Integer
                intPosition = 0
                Dim DESService As New System.Security.Cryptography.DESCryptoServiceProvider
                lngFleLgth = fsInput.Length
                ' CryptoStream writes into fsOutput, so fsOutput must stay open until cStream has
                ' been closed.
                Dim cStream As New System.Security.Cryptography.CryptoStream(fsOutput, DESService.CreateEncryptor(TheKey, Vector), System.Security.Cryptography.CryptoStreamMode.Write)
                While intPosition < lngFleLgth
                    Dim remainder As Double = 0
                    Dim finalDBM As Int32
                    intBytesRead = fsInput.Read(bOut, 0, 4096)
                    cStream.Write(bOut, 0, intBytesRead)
                    ' Dividing by BlockSize and multiplying back gives intBytesRead again, e.g.
                    ' 4096/64*64 = 4096, so intPosition simply advances by the bytes read until it
                    ' reaches the file length.
                    remainder = intBytesRead / DESService.BlockSize
                    Dim finalNumOfBytes As Double = remainder * DESService.BlockSize
                    finalDBM = Convert.ToInt32(intPosition + finalNumOfBytes)
                    intPosition = finalDBM
                End While
                ' Closing cStream first flushes the final padded block into fsOutput; closing
                ' fsOutput first would leave the ciphertext short.
                cStream.Close()
                fsOutput.Close()
                fsInput.Close()
            Catch e As Exception
                MsgBox(e.Message)
                Return False
            Finally
                ' Runs on both paths; a second Close on a stream already closed in the Try block
                ' has no further effect.
                If Not fsOutput Is Nothing Then fsOutput.Close()
                If Not fsInput Is Nothing Then fsInput.Close()
            End Try

            Return True
        End Function

        ' Decrypt a file - requires a source and dest file name
        Public Function Decrypt(ByVal inName As String, ByVal outName As String) As Boolean
            ' Mirror of Encrypt using a decryptor built from the same TheKey and Vector; the
            ' output length is truncated and the input is read in the same chunked loop.
            Dim fsInput, fsOutput As System.IO.FileStream
            Try
                Dim bOut() As Byte = New [Byte](4096) {}
                fsInput = New System.IO.FileStream(inName, FileMode.Open, FileAccess.Read)
                fsOutput = New System.IO.FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
                Dim intBytesRead As Integer
                Dim intPosition As Integer
                intPosition = 0
                fsOutput.SetLength(0)
                Dim DESService As New System.Security.Cryptography.DESCryptoServiceProvider
                Dim lngFleLgth As Long
                lngFleLgth = fsInput.Length
                ' With a key that does not match, the failure usually surfaces as a padding error
                ' when cStream is closed, which lands in the Catch below.
                Dim cStream As New System.Security.Cryptography.CryptoStream(fsOutput, DESService.CreateDecryptor(TheKey, Vector), System.Security.Cryptography.CryptoStreamMode.Write)
                While intPosition < lngFleLgth
                    Dim remainder As Double = 0
                    Dim finalDBM As Int32
                    intBytesRead = fsInput.Read(bOut, 0, 4096)
                    cStream.Write(bOut, 0, intBytesRead)
                    remainder = intBytesRead / DESService.BlockSize
                    Dim finalNumOfBytes As Double = remainder * DESService.BlockSize
                    finalDBM = Convert.ToInt32(intPosition + finalNumOfBytes)
                    intPosition = finalDBM
                End While
                cStream.Close()
                fsOutput.Close()
                fsInput.Close()
            Catch e As Exception
                ' The message points to the password because a wrong key is the usual cause of a
                ' decryption exception here.
                MsgBox(e.Message & "Please ensure that you are using the correct password.", 0)
                Return False
            Finally
                If Not fsOutput Is Nothing Then fsOutput.Close()
                If Not fsInput Is Nothing Then fsInput.Close()
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Encrypts every file in reports/ and then groups/ into a .enc file with the same base
        ''' name. Only if all of them succeed does it delete the plain .htm and .soap files and
        ''' store the password hash and flag. Does nothing when Encryption is False.
        ''' </summary>
        Public Sub ApplySecurity()
            If Encryption Then
                RaiseEvent CheckPoint("Applying settings ...", False)
            End If
            ' Starts True so that a folder with no files counts as success and later phases still
            ' run.
            Dim Result As Boolean = True
            If Encryption Then
                RaiseEvent CheckPoint("Beginning encryption ...", False)
                Dim File As String
                ' GetFileSystemEntries returns a snapshot taken before the loop starts, so .enc
                ' files created inside the loop are not revisited by the same loop.
                For Each File In System.IO.Directory.GetFileSystemEntries("reports/")
                    If Not System.IO.Directory.Exists(File) Then
                        If System.IO.File.Exists(File) Then
                            RaiseEvent CheckPoint("Encrypting " & File & " ...", True)
                            ' "reports/a.htm" becomes "reports/a.enc"; the first failed file ends
                            ' the loop with Result False, and later phases are skipped.
                            Result = Encrypt(File, "reports/" & System.IO.Path.GetFileNameWithoutExtension(File) & ".enc")
                            If Not Result Then
                                Exit For
                            End If
                        End If
                    End If
                Next
                ' groups/ is processed only when every file in reports/ encrypted successfully.
                If Result Then
                    For Each File In System.IO.Directory.GetFileSystemEntries("groups/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                RaiseEvent CheckPoint("Encrypting " & File & " ...", True)
                                Result = Encrypt(File, "groups/" & System.IO.Path.GetFileNameWithoutExtension(File) & ".enc")
                                If Not Result Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
                ' Plain files are deleted only after both folders encrypted, so a failure never
                ' leaves a folder with neither copy.
                If Result Then
                    RaiseEvent CheckPoint("Removing unencrypted files ...", False)
                    For Each File In System.IO.Directory.GetFileSystemEntries("reports/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                ' Only .htm files in reports/ and .soap files in groups/ are
                                ' removed; files with other extensions stay alongside their .enc
                                ' copies.
                                If System.IO.Path.GetExtension(File) = ".htm" Then
                                    RaiseEvent CheckPoint("Deleting " & File & " ...", True)
                                    System.IO.File.Delete(File)
                                End If
                            End If
                        End If
                    Next
                    For Each File In System.IO.Directory.GetFileSystemEntries("groups/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                If System.IO.Path.GetExtension(File) = ".soap" Then
                                    RaiseEvent CheckPoint("Deleting " & File & " ...", True)
                                    System.IO.File.Delete(File)
                                End If
                            End If
                        End If
                    Next
                    RaiseEvent CheckPoint("Updating database ...", False)
                    ' Apply settings to the database
                    Dim OleDBConn As New OleDb.OleDbConnection(FileData.ConnStr)
                    ' The password hash goes in as a parameter, while the Boolean is concatenated
                    ' into the SQL as text.
                    Dim OleDbCmd As New OleDbCommand
                    Dim StrHash As String = EncryptPassword(Password)
                    OleDbCmd.Connection = OleDBConn
                    ' Only the Security row with ID 1001001 is updated; if no such row exists, the
                    ' statement changes nothing.
                    OleDbCmd.CommandText = "UPDATE Security SET [HASH] = ?,[Encrypt] = " & Encryption & " WHERE [ID] = 1001001"
                    OleDbCmd.Parameters.AddWithValue("@HASH", StrHash)
                    OleDBConn.Open()
                    Try
                        OleDbCmd.ExecuteNonQuery()
                    Finally
                        OleDBConn.Close()
                    End Try
                Else
                    ' The undo pass deletes the .enc files in reports/, and the original plain
                    ' files are kept because the deletion phase never ran.
                    RaiseEvent CheckPoint("Failure occured, performing undo ...", False)
                    For Each File In System.IO.Directory.GetFileSystemEntries("reports/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                If System.IO.Path.GetExtension(File) = ".enc" Then
                                    RaiseEvent CheckPoint("Deleting " & File & " ...", True)
                                    System.IO.File.Delete(File)
                                End If
                            End If
                        End If
                    Next
                    MsgBox("An error occured while attempting to encrypt the existing reports.  Please make sure that all reports are closed and try again.", _
                        MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Error Applying Security")
                End If
            End If
            If Encryption Then
                RaiseEvent CheckPoint("DONE", False)
            End If
        End Sub

        ''' <summary>
        ''' Decrypts every file in reports/ into .htm and every file in groups/ into .soap. Only if
        ''' all succeed does it delete the .enc files and clear the hash and flag in the Security
        ''' row. Does nothing when Encryption is False.
        ''' </summary>
        Public Sub RemoveSecurity()
            If Encryption Then
                RaiseEvent CheckPoint("Removing settings ...", False)
            End If
            Dim Result As Boolean = True
            If Encryption Then
                RaiseEvent CheckPoint("Beginning decryption ...", False)
                Dim File As String
                For Each File In System.IO.Directory.GetFileSystemEntries("reports/")
                    If Not System.IO.Directory.Exists(File) Then
                        If System.IO.File.Exists(File) Then
                            RaiseEvent CheckPoint("Decrypting " & File & " ...", True)
                            ' "reports/a.enc" becomes "reports/a.htm"; the first failure ends the
                            ' loop with Result False.
                            Result = Decrypt(File, "reports/" & System.IO.Path.GetFileNameWithoutExtension(File) & ".htm")
                            If Not Result Then
                                Exit For
                            End If
                        End If
                    End If
                Next
                If Result Then
                    For Each File In System.IO.Directory.GetFileSystemEntries("groups/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                RaiseEvent CheckPoint("Decrypting " & File & " ...", True)
                                ' Decrypted group files take the .soap extension that
                                ' ApplySecurity deleted after encrypting them.
                                Result = Decrypt(File, "groups/" & System.IO.Path.GetFileNameWithoutExtension(File) & ".soap")
                                If Not Result Then
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
                ' Encrypted files are removed only once both folders decrypted, so the .enc copies
                ' survive any failure.
                If Result Then
                    RaiseEvent CheckPoint("Removing encrypted files ...", False)
                    For Each File In System.IO.Directory.GetFileSystemEntries("reports/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                If System.IO.Path.GetExtension(File) = ".enc" Then
                                    RaiseEvent CheckPoint("Deleting " & File & " ...", True)
                                    System.IO.File.Delete(File)
                                End If
                            End If
                        End If
                    Next
                    For Each File In System.IO.Directory.GetFileSystemEntries("groups/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                If System.IO.Path.GetExtension(File) = ".enc" Then
                                    RaiseEvent CheckPoint("Deleting " & File & " ...", True)
                                    System.IO.File.Delete(File)
                                End If
                            End If
                        End If
                    Next
                    RaiseEvent CheckPoint("Updating database ...", False)
                    ' Apply settings to the database
                    Dim OleDBConn As New OleDb.OleDbConnection(FileData.ConnStr)
                    Dim OleDbCmd As New OleDbCommand
                    OleDbCmd.Connection = OleDBConn
                    ' Clears the stored hash and sets Encrypt to 0 on the same row ApplySecurity
                    ' writes.
                    OleDbCmd.CommandText = "UPDATE Security SET [HASH] = '',[Encrypt] = 0 WHERE [ID] = 1001001"
                    OleDBConn.Open()
                    Try
                        OleDbCmd.ExecuteNonQuery()
                    Finally
                        OleDBConn.Close()
                    End Try
                Else
                    ' The undo pass removes the .htm files produced in reports/ before the
                    ' failure; the .enc originals are left untouched.
                    RaiseEvent CheckPoint("Failure occured, performing undo ...", False)
                    For Each File In System.IO.Directory.GetFileSystemEntries("reports/")
                        If Not System.IO.Directory.Exists(File) Then
                            If System.IO.File.Exists(File) Then
                                If System.IO.Path.GetExtension(File) = ".htm" Then
                                    RaiseEvent CheckPoint("Deleting " & File & " ...", True)
                                    ' Each deletion is guarded on its own, so a file that is in
                                    ' use is reported and the loop goes on to the next one.
                                    Try
                                        System.IO.File.Delete(File)
                                    Catch ex As Exception
                                        MsgBox(File & " is in use.  The temporary file could not be deleted.", 0)
                                    End Try
                                End If
                            End If
                        End If
                    Next
                    MessageBox.Show("An error occured while attempting to encrypt the existing reports.  Please make sure that all reports are closed and try again.", _
                        "Error Applying Security", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            If Encryption Then
                RaiseEvent CheckPoint("DONE", False)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Static helpers with no shared state; the resource methods all read from the executing
    ''' assembly.
    ''' </summary>
    Public Class Util
        ''' <summary>
        ''' The first four values are set to 0 to 3 and the rest continue implicitly, 4 to 9, ending
        ''' with Unknown.
        ''' </summary>
        Public Enum TypeOS As Integer
            Windows95 = 0
            Windows98 = 1
            Windows98SE = 2
            WindowsME = 3
            WindowsNT351
            WindowsNT40
            Windows2000
            WindowsXP
            Windows2003
            Unknown
        End Enum

        ''' <summary>
        ''' Win32 call that returns cluster geometry through the ByRef arguments; FreeBytesOnDisk
        ''' multiplies these to get free bytes.
        ''' </summary>
        Private Declare Function GetDiskFreeSpace Lib "kernel32" Alias "GetDiskFreeSpaceA" (ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTotalNumberOfClusters As Integer) As Integer

        ''' <summary>
        ''' Free bytes = sectors per cluster × bytes per sector × free clusters; 8 sectors of 512
        ''' bytes gives 4096 bytes per cluster, and 1000 free clusters gives 4,096,000.
        ''' </summary>
        Public Shared Function FreeBytesOnDisk(Optional ByVal Drive As String = "C:\") As Long
            Dim intSectorsPerCluster, intBytesPerSector, intClusters As Integer
            Dim intFreeClusters As Integer
            Dim intBytesFree, x As Long
            Dim Free As Double

            ' Normalises the drive to a root path: "D" and "D:" both become "D:\", and longer
            ' strings pass through unchanged.
            If Len(Drive) = 1 Then Drive = Drive & ":\"
            If Len(Drive) = 2 And Right$(Drive, 1) = ":" Then Drive = Drive & "\"

            x = GetDiskFreeSpace(Drive, intSectorsPerCluster, _
            intBytesPerSector, intFreeClusters, intClusters)
            intBytesFree = intSectorsPerCluster * intBytesPerSector
            Free = intBytesFree * intFreeClusters
            FreeBytesOnDisk = CLng(Free)
        End Function

        ''' <summary>
        ''' Applies the same drive normalisation, then divides the free byte count by 1024:
        ''' 4,096,000 bytes gives 4000.
        ''' </summary>
        Public Shared Function FreeKiloBytesOnDisk(Optional ByVal Drive As String = "C:\") As Double
            If Len(Drive) = 1 Then Drive = Drive & ":\"
            If Len(Drive) = 2 And Right$(Drive, 1) = ":" Then Drive = Drive & "\"

            Dim KB As Long
            Dim DiskFree As Double

            KB = FreeBytesOnDisk(Drive)

            DiskFree = KB / 1024

            FreeKiloBytesOnDisk = DiskFree
        End Function

        ''' <summary>
        ''' Divides the kilobyte figure by 1024 and rounds to two decimals: 4000 KB gives 3.90625,
        ''' which is stored as 3.91.
        ''' </summary>
        Public Shared Function FreeMegaBytesOnDisk(Optional ByVal Drive As String = "C:\") As Double
            If Len(Drive) = 1 Then Drive = Drive & ":\"
            If Len(Drive) = 2 And Right$(Drive, 1) = ":" Then Drive = Drive & "\"

            Dim DiskFree As Double
            Dim MB As Double

            DiskFree = FreeKiloBytesOnDisk(Drive)

            ' Format produces a rounded string such as "3.91" and CDbl parses it back, so the
            ' rounding happens through text.
            MB = CDbl(Format((DiskFree / 1024), "#,###,##0.00"))

            FreeMegaBytesOnDisk = MB
        End Function

        ''' <summary>
        ''' The name is used exactly as given, so it must be the full manifest resource name,
        ''' including any namespace prefix.
        ''' </summary>
        Public Shared Function GetEmbeddedIcon(ByVal strName As String) As Icon
            ' Add file name to path.
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            Return New Icon(myAssembly.GetManifestResourceStream(strName))
        End Function

        Public Shared Function GetEmbeddedIconToBitmap(ByVal strName As String) As Bitmap
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            Dim i As Icon = New Icon(myAssembly.GetManifestResourceStream(strName))
            Return i.ToBitmap
        End Function

        Public Shared Function GetEmbeddedImageToBitmap(ByVal strName As String) As Bitmap
            ' Add file name to path.
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            ' Create a stream for the file.
            Return New Bitmap(myAssembly.GetManifestResourceStream(strName))
        End Function

        ''' <summary>
        ''' Unlike the icon and bitmap helpers, this prefixes the assembly name: "help.txt" in
        ''' assembly App is looked up as "App.help.txt".
        ''' </summary>
        Public Shared Function GetResourceContent(ByVal filename As String) As String
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            filename = Assembly.GetExecutingAssembly.GetName.Name & "." & filename
            ' Create a stream for the file.
            Dim fileStream As System.IO.Stream = myAssembly.GetManifestResourceStream(filename)
            Dim streamReader As New System.IO.StreamReader(fileStream)
            Dim contents As String
            contents = streamReader.ReadToEnd()
            streamReader.Close()
            Return contents
        End Function

        ''' <summary>
        ''' Uses the same prefixed name as GetResourceContent but returns the open stream; the
        ''' caller is responsible for closing it.
        ''' </summary>
        Public Shared Function GetResourceContentAsStream(ByVal filename As String) As System.IO.Stream
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            filename = Assembly.GetExecutingAssembly.GetName.Name & "." & filename
            ' Create a stream for the file.
            Dim fileStream As System.IO.Stream = myAssembly.GetManifestResourceStream(filename)
            Return fileStream
        End Function

        ''' <summary>
        ''' Maps the platform and version numbers to a TypeOS value; any combination not matched
        ''' below falls through to Unknown.
        ''' </summary>
        Public Shared Function OpSysVersionAsType() As TypeOS
            Dim osInfo As OperatingSystem
            osInfo = Environment.OSVersion ' Get OS info. 

            With osInfo
                Select Case .Platform ' Determine type of OS. 
                    Case PlatformID.Win32NT   ' Windows NT/2000. 
                        ' On Win32NT only major versions 3, 4 and 5 are recognised; any other
                        ' major version leaves this Select and returns Unknown.
                        Select Case .Version.Major
                            Case 3 : Return TypeOS.WindowsNT351
                            Case 4 : Return TypeOS.WindowsNT40
                            Case 5
                                If .Version.Minor = 0 Then
                                    Return TypeOS.Windows2000
                                ElseIf .Version.Minor = 1 Then
                                    Return TypeOS.WindowsXP
                                ElseIf .Version.Minor = 2 Then
                                    Return TypeOS.Windows2003
                                Else
                                    Return TypeOS.Unknown
                                End If
                        End Select
                    ' On the Win32Windows platform the minor version decides: 0, 10 or 90. Minor
                    ' 10 chooses between Windows98 and Windows98SE.
                    Case PlatformID.Win32Windows   ' Windows 95/98/ME. 
                        Select Case .Version.Minor
                            Case 0 : Return TypeOS.Windows95
                            Case 10
                                If .Version.Revision.ToString() = "2222A" Then
                                    Return TypeOS.Windows98SE
                                Else
                                    Return TypeOS.Windows98
                                End If
                            Case 90 : Return TypeOS.WindowsME
                        End Select
                End Select
            End With
            Return TypeOS.Unknown
        End Function

        ''' <summary>
        ''' Has a case for each of the ten TypeOS values, so every result of OpSysVersionAsType gets
        ''' a display string.
        ''' </summary>
        Public Shared Function OpSysVersionAsString() As [String]
            Select Case OpSysVersionAsType()
                Case TypeOS.Unknown : Return "Unknown Version"
                Case TypeOS.Windows2000 : Return "Windows 2000"
                Case TypeOS.Windows2003 : Return "Windows Server 2003"
                Case TypeOS.Windows95 : Return "Windows 95"
                Case TypeOS.Windows98 : Return "Windows 98"
                Case TypeOS.Windows98SE : Return "Windows 98 Second Edition"
                Case TypeOS.WindowsME : Return "Windows ME"
                Case TypeOS.WindowsNT351 : Return "Windows NT 3.51"
                Case TypeOS.WindowsNT40 : Return "Windows NT 4.0"
                Case TypeOS.WindowsXP : Return "Windows XP"
            End Select
        End Function

        ''' <summary>
        ''' Reads the embedded EXTENSION_LIST.TXT line by line, keying each line by its first
        ''' space-separated word in lower case.
        ''' </summary>
        Public Shared Function ExtensionList() As NameValueCollection
            Dim list As New NameValueCollection
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            ' Create a stream for the file.
            Dim fileStream As System.IO.Stream = myAssembly.GetManifestResourceStream(Assembly.GetExecutingAssembly.GetName.Name & ".EXTENSION_LIST.TXT")
            Dim streamReader As New System.IO.StreamReader(fileStream)
            Dim line As String
            Dim ext As String
            Dim desc As String
            line = streamReader.ReadLine()
            Do Until IsNothing(line)
                ' The extension is the text before the first space, lowered, so "HTM Hypertext"
                ' gives the key "htm".
                ext = line.Split(CChar(" "))(0).ToLower
                ' The description is the rest of the original line, so it keeps its leading space:
                ' " Hypertext".
                desc = line.Substring(ext.Length)
                ' Repeated extensions are merged: "HTM Hypertext" and "htm Web page" give the
                ' value " Hypertext/ Web page".
                If IsNothing(list(ext)) Then
                    list.Add(ext, desc)
                Else
                    list.Set(ext, list(ext) & "/" & desc)
                End If
                line = streamReader.ReadLine()
            Loop
            streamReader.Close()
            Return list
        End Function
    End Class

    ''' <summary>
    ''' Public fields and the empty constructor let XmlSerializer write and rebuild the whole
    ''' object, GeneratedVals included, through PutXML.
    ''' </summary>
    <Serializable()> _
    Public Class RegistrationLogic
        ''' <summary>
        ''' Registered and IsMultiEnabled are only stored here; CheckReg returns its result rather
        ''' than setting Registered.
        ''' </summary>
        Public Registered As Boolean = False
        Public AppName As String = ""
        Public VersionInfo As String = ""
        Public CompanyName As String = ""
        Public IsMultiEnabled As Boolean = False
        ' The Mod Value of the key
        Public ModValue As Integer = 0
        ''' <summary>
        ''' LowerBounds is where Generate starts and the origin for the step check in Verify;
        ''' UpperBounds is exclusive in Generate.
        ''' </summary>
        Public LowerBounds As Long
        Public UpperBounds As Long
        ' The amount to add to lowerbounds to get the next value in line
        Public Seperator As Long

        ''' <summary>
        ''' Filled by Generate with each key that passes Verify, then serialized by PutXML.
        ''' </summary>
        Public GeneratedVals As New StringCollection

        ''' <summary>
        ''' XmlSerializer needs a public parameterless constructor to rebuild the object.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal newAppName As String, ByVal newVersion As String, ByVal compName As String, ByVal newIsMultiEnabled As Boolean, ByVal newModValue As Integer, ByVal newLowerBounds As Long, ByVal newUpperBounds As Long, ByVal newSeperator As Long)
            AppName = newAppName
            VersionInfo = newVersion
            CompanyName = compName
            IsMultiEnabled = newIsMultiEnabled
            ModValue = newModValue
            LowerBounds = newLowerBounds
            UpperBounds = newUpperBounds
            Seperator = newSeperator
        End Sub
        ''' <summary>
        ''' Returns True only if the registry value "key" exists, is non-empty and passes Verify. On
        ''' failure, with FireOnFailure set, it opens the registration dialog first.
        ''' </summary>
        Public Function CheckReg(ByVal FireOnFailure As Boolean) As Boolean
            Dim regResult As Boolean = False
            Dim regKey As RegistryKey
            ' If the subkey does not exist, OpenSubKey returns Nothing; the GetValue call below
            ' then throws, and the Catch turns that into False.
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & CompanyName & "\\" & AppName & "\\" & VersionInfo)

            Dim thisRegValue As String

            Try
                thisRegValue = CType(regKey.GetValue("key"), String)
                ' A missing or empty value skips Verify entirely and goes straight to the failure
                ' handling.
                If IsNothing(thisRegValue) Or thisRegValue = "" Then
                    regResult = False
                    GoTo SkipReg
                End If

                If Verify(thisRegValue) Then
                    regResult = True
                Else
                    regResult = False
                End If
            Catch ex As Exception
                regResult = False
            End Try
SkipReg:
            ' regResult is not recomputed after the dialog closes, so this call still returns
            ' False even if the dialog stored a valid key.
            If regResult = False And FireOnFailure Then StartReg()
            Return regResult
        End Function
        ''' <summary>
        ''' Returns the stored value as read, without running Verify on it.
        ''' </summary>
        Public Function GetReg() As String
            Dim regKey As RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\" & CompanyName & "\\" & AppName & "\\" & VersionInfo)

            Dim thisRegValue As String
            thisRegValue = CType(regKey.GetValue("key"), String)

            Return thisRegValue
        End Function
        ''' <summary>
        ''' CreateSubKey opens the key or creates it, then writes the same "key" value name that
        ''' CheckReg and GetReg read.
        ''' </summary>
        Public Sub PutReg(ByVal thisKey As String)
            Dim regKey As RegistryKey
            regKey = Registry.CurrentUser.CreateSubKey("Software\\" & CompanyName & "\\" & AppName & "\\" & VersionInfo)
            regKey.SetValue("key", thisKey)
            regKey.Close()
        End Sub

        ''' <summary>
        ''' Steps from LowerBounds by Seperator while below UpperBounds, formats each number as a
        ''' dashed key, and keeps those that pass Verify, then writes Keys.xml.
        ''' </summary>
        Friend Sub Generate()
            Dim i As Long = LowerBounds
            ' Seperator must be positive; at zero, i never advances and the loop does not end.
            While i < UpperBounds
                Dim newKey As String
                newKey = i.ToString
                ' Requires at least 13 digits, since Substring(11, 2) reads up to index 12:
                ' 1234567890123 becomes "123-45678-901-23", and digits past the thirteenth are
                ' dropped.
                newKey = newKey.Substring(0, 3) & "-" & newKey.Substring(3, 5) & "-" & newKey.Substring(8, 3) & "-" & newKey.Substring(11, 2)
                If Verify(newKey) Then
                    Try
                        GeneratedVals.Add(newKey)
                    Catch e As Exception
                        MsgBox(e.Message)
                    End Try
                End If
                ' Every candidate is LowerBounds plus a multiple of Seperator, so for generated
                ' keys only the digit-sum test in Verify can reject them.
                i += Seperator
            End While

            ' we want to put this generated keyset into an xml file
            PutXML("Keys")
        End Sub

        ''' <summary>
        ''' Writes the whole object to FileName plus ".xml" in the current directory, replacing any
        ''' existing file.
        ''' </summary>
        Public Sub PutXML(ByVal FileName As String)
            Dim X As New System.Xml.Serialization.XmlSerializer(Me.GetType) ' Get the type and instantiate it
            Dim FS As New FileStream(FileName & ".xml", FileMode.Create) ' Open a connection to an external file
            X.Serialize(FS, Me) ' Copy this object into the external file
            FS.Close() ' Close the connection to the external file
        End Sub

        ''' <summary>
        ''' ShowDialog is modal, so CheckReg does not return until the registration window closes.
        ''' </summary>
        Private Sub StartReg()
            Dim REGWindow As New Register()
            REGWindow.rL = Me
            REGWindow.ShowDialog()
        End Sub

        ' This function checks to see if the generated key is a valid one...
        Friend Function Verify(ByVal thisKey As String) As Boolean

            ' A key passes if positions 3, 9 and 13 are dashes, every other character is a digit,
            ' the digit sum is divisible by ModValue, and the digits minus LowerBounds are a
            ' multiple of Seperator.
            Dim goodKey As Boolean = False
            ' used to hold the digits of the key... format 0000000000000

            Dim finalKey As New Text.StringBuilder(13)

            ' An empty key is rejected before any character checks run.
            If thisKey = "" Then
                goodKey = False
                GoTo GitOuttaHere
            End If
            Dim thePIN() As Char = thisKey.ToCharArray
            Dim z As Integer
            Dim validKey As Integer = 0

            ' Each character is checked by position; dashes are skipped, and digits are summed
            ' into validKey and appended to finalKey.
            For z = 0 To thePIN.GetUpperBound(0)
                ' we start checking to make sure it is at least xxx-xxxxx-xxx-xx
                If z = 3 Or z = 9 Or z = 13 Then
                    ' For "123-45678-901-23" the characters at indexes 3, 9 and 13 are the three
                    ' dashes, and any other character there rejects the key.
                    If thePIN(z) <> "-" Then
                        goodKey = False
                        GoTo GitOuttaHere
                    Else
                        GoTo cycle
                    End If
                Else
                    ' if the char is not a true digit then it is invalid
                    If Char.IsDigit(thePIN(z)) = False Then
                        ' Any non-digit outside the dash positions rejects the key at once.
                        goodKey = False
                        GoTo GitOuttaHere
                    Else
                        ' otherwise it is a regular digit
                        ' we go ahead and add the digit into the real key
                        validKey += Integer.Parse(thePIN(z))
                        ' here we are "stringbuilding" the real key from the text version
                        finalKey.Append(thePIN(z))
                    End If
                End If
cycle:
            Next

            ' first we must check that the validKey mod ModVal is 0 (no remainder) 
            If validKey Mod ModValue <> 0 Then
                ' then this key is not valid
                goodKey = False
                ' Example: the digits of 1234567890123 sum to 51, which passes with a ModValue of
                ' 3 because 51 Mod 3 = 0. A ModValue of 0 makes Mod throw, which CheckReg's Catch
                ' turns into False.
                GoTo GitOuttaHere
            Else
                ' this key is good as far as the mod equation

                ' Now we must check is the KEY is divisible by the seperator (earlier)
                If ((Long.Parse(finalKey.ToString) - LowerBounds) Mod Seperator) = 0 Then
                    ' Example: with LowerBounds 1234567890000 and Seperator 123, the key
                    ' 1234567890123 gives 123 Mod 123 = 0, so it passes.
                    goodKey = True
                Else
                    goodKey = False
                    GoTo GitOuttaHere
                End If
            End If


' Every rejection jumps here with goodKey False, so the function has a single return point.
GitOuttaHere:
            Return goodKey


        End Function
    End Class
End Module
