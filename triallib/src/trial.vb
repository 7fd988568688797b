Imports System.Reflection
Imports Microsoft.Win32


''' <summary>
''' Keeps a trial end date in the local-machine registry, encrypted with TripleDES under a key and
''' IV derived from the entry assembly's GUID attribute. The EndDate setter acts only on first run:
''' it writes a class key under Classes\CLSID named by that GUID, encrypts the date, and writes it
''' as FSCode under the application's company/name/version key. If a write fails, it deletes what
''' was written. The getter rebuilds status strings from both keys and decrypts the stored code only
''' when every expected value is present and matches. Failures are recorded in the errors flags and
''' reported through the shared logging event.
''' </summary>
Public Class trial

#Region "classvariables"
    ''' <summary>
    ''' IV for TripleDES: 8 bytes folded by setlen from a Base64-decoded string, set in init.
    ''' </summary>
    Protected ivect As Byte()
    ''' <summary>
    ''' TripleDES key: 24 bytes built the same way as the IV from a different string.
    ''' </summary>
    Protected ek As Byte()
    ''' <summary>
    ''' Base64 ciphertext of the end date. init loads it from the registry, and rkn("sw") copies it
    ''' into the values that write_fsc stores and read_fsc compares.
    ''' </summary>
    Private code As String
    Private Shared msg_english As String()
    Private Shared msg_german As String()
    Private guid_val As String
    ''' <summary>
    ''' Failure flags, by index: 0 encryption, 1 decryption, 2 writing the application key, 3
    ''' writing the class key. The EndDate setter checks them right after each step.
    ''' </summary>
    Private errors() As Boolean
#End Region

#Region "set important values for trialfunctions"

    Sub New()
        init()
    End Sub

    Protected Sub init()

        ' The GUID must be read first, because both derived strings below and the class key path
        ' built by rkn("cl") depend on it.
        Me.guid_val = get_guid_value()

        ' PadRight(64) lengthens a shorter input to 64 characters, and spaces and dashes become X
        ' so the string contains only Base64 characters. 64 such characters decode to 48 bytes,
        ' which setlen folds down to 8.
        Dim ik As String = ("oecudfgcjknmnepqlutupwgys" & Me.guid_val).PadRight(64).Replace(" "c, "X"c).Replace("-"c, "X"c)
        Dim ek As String = (Me.guid_val & "1434587297").PadRight(64).Replace(" "c, "X"c).Replace("-"c, "X"c)

        ivect = setlen(Convert.FromBase64String(ik), 8)
        Me.ek = setlen(Convert.FromBase64String(ek), 24)
        Dim rk As RegKey = rkn("sw")
        ' If the key is missing, reg_value answers Nothing and code stays empty. If the key exists
        ' but FSCode does not, the default text becomes the code.
        Dim fsc As Object = reg_value(rk.Path, "FSCode", "NoKey")
        Me.code = ""
        If fsc IsNot Nothing Then Me.code = fsc

        Me.errors = {False, False, False, False}

        set_messages()

    End Sub

    ''' <summary>
    ''' Fills the shared message arrays for Messages. They remain Nothing until the first instance
    ''' runs init.
    ''' </summary>
    Protected Sub set_messages()
        msg_german = {"Daten des Systems konnten nicht ermittelt werden", _
                      "Programm ist für dieses System nicht freigegeben", _
                      "Hinweis"}
        msg_english = {"Unable to determine System Data", _
                       "Program is not released on this System", _
                       "Hint"}
    End Sub

#End Region

#Region "encryption stuff"

    ''' <summary>
    ''' Encrypts the ASCII bytes of the text with TripleDES (CBC mode and PKCS7 padding, the library
    ''' defaults) and returns Base64. For example, a 19-byte date string pads to 24 bytes, which is
    ''' 32 Base64 characters. On any exception it sets errors(0) and returns an empty string.
    ''' </summary>
    Protected Function encr_fscode(ByVal mach_id As String) As String
        Dim cs As Security.Cryptography.CryptoStream
        Dim encrypted(-1) As Byte
        Try
            ' Instantiate a memory stream to hold the encrypted data.
            Dim ms As New IO.MemoryStream()

            ' Instantiate a new TripleDES object.
            Dim TDES As New Security.Cryptography.TripleDESCryptoServiceProvider()

            ' Create encryptor stream.
            cs = New Security.Cryptography.CryptoStream(ms, TDES.CreateEncryptor(Me.ek, Me.ivect), Security.Cryptography.CryptoStreamMode.Write)

            ' Convert string into a byte array of characters
            ' and write to stream.
            Dim buff As Byte() = New System.Text.ASCIIEncoding().GetBytes(mach_id)
            ' ASCII turns characters outside that range into '?', so the plaintext must be plain
            ' ASCII to round-trip.
            cs.Write(buff, 0, buff.Length)

            ' Flush the final block of data from the data stream.
            cs.FlushFinalBlock()

            ' Get resulting encrypted data and convert to Base64String.
            encrypted = ms.ToArray
            cs.Close()
            ms.Close()
            Return Convert.ToBase64String(encrypted)
        Catch cex As Security.Cryptography.CryptographicException
            log("CryptographicException " + cex.Message)
            Me.errors(0) = True
        Catch ex As Exception
            log("Exception " & ex.Message)
            Me.errors(0) = True
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Reverses encr_fscode. It accepts only Base64 that decodes to exactly 24 bytes, which means a
    ''' plaintext of 16 to 23 bytes after padding. Any other input returns an empty string, which
    ''' EndDate then fails to parse.
    ''' </summary>
    Protected Function decr_fscode(ByVal istr As String) As String
        ' A Base64 string whose length is not a multiple of 4 is rejected here, before
        ' FromBase64String can throw.
        If istr.Length Mod 4 <> 0 Then Return ""
        Dim buff As Byte() = Convert.FromBase64String(istr)
        If buff.Length <> 24 Then Return ""

        ' Create byte array to hold original, decrypted data.
        Dim original(buff.Length - 1) As Byte

        ' Create MemoryStream.
        Dim ms As IO.MemoryStream = Nothing

        ' Create CryptoStream.
        Dim cs As Security.Cryptography.CryptoStream = Nothing
        Try

            ' Create new MemoryStream using the passed array of encrypted data.
            ms = New IO.MemoryStream(buff)

            ' Create a new TripleDES object.
            Dim TDES = New Security.Cryptography.TripleDESCryptoServiceProvider

            ' Create a CryptoStream using the MemoryStream 
            ' and the passed key and IV.
            cs = New Security.Cryptography.CryptoStream(ms, TDES.CreateDecryptor(Me.ek, Me.ivect), Security.Cryptography.CryptoStreamMode.Read)

            ' Read the CryptoStream (ie, perform the decryption)
            ' and store the resulting decrypted data 
            ' in a byte array.
            cs.Read(original, 0, original.Length)

        Catch cex As Security.Cryptography.CryptographicException
            log("CryptographicException " + cex.Message)
            Me.errors(1) = True
        Catch ex As Exception
            log("Exception " + ex.Message)
            Me.errors(1) = True
        Finally
            ' Close both the CryptoStream and MemoryStream.
            cs.Close()
            ms.Close()
        End Try

        ' Convert the byte array to an ASCII encoded string.
        Dim str As String = New Text.ASCIIEncoding().GetString(original)
        ' Padding is removed during decryption, so the unused tail of the 24-byte buffer stays
        ' zero and is stripped here.
        Return str.Replace(vbNullChar, String.Empty)
    End Function


    ''' <summary>
    ''' Joins the parts, ending each with a backslash: {"a","b"} gives "a\b\", and an empty array
    ''' gives "".
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()> _
    Protected Function strfromarray(ByVal strs As String()) As String
        Dim res As String = ""
        For Each subs As String In strs
            res &= subs & "\"
        Next
        Return res
    End Function

    ''' <summary>
    ''' Folds any number of bytes into len bytes. Each input byte j is averaged into slot j Mod len,
    ''' so later bytes weigh more. With len 8, slot 0 starts at 0, byte 0 = 100 makes it 50, then
    ''' byte 8 = 20 makes it Floor(70/2) = 35. An average of two bytes always stays within 0 to 255.
    ''' </summary>
    <Diagnostics.DebuggerStepThrough()> _
    Protected Function setlen(ByVal iarr As Byte(), ByVal len As Integer) As Byte()
        Dim oarr(len - 1) As Byte
        Dim i As Integer
        For j As Integer = 0 To iarr.Length - 1
            i = j Mod len
            oarr(i) = Math.Floor((CInt(oarr(i)) + iarr(j)) / 2)
        Next
        Return oarr
    End Function

#End Region

#Region "registry stuff"

    ''' <summary>
    ''' Describes one registry key: its full path, including the hive name, the values to write or
    ''' compare, and optional child keys. The write_* and read_* methods walk it.
    ''' </summary>
    Protected Structure RegKey
        Dim Hive As String
        Dim Software As String
        Dim Company As String
        Dim Application As String
        Dim Version As String
        Dim Path As String
        Dim SubKeys As List(Of RegKey)
        Dim Values As List(Of KeyValuePair(Of String, String))
    End Structure

    ''' <summary>
    ''' "sw" describes the application key under company/name/version with a default value and
    ''' FSCode, taking FSCode from the current code field. "cl" describes the CLSID key named by the
    ''' upper-cased GUID, with InprocServer32 and ProgID subkeys. Any other text yields an empty
    ''' RegKey whose Values and SubKeys are Nothing.
    ''' </summary>
    Protected Overridable Function rkn(ByVal rktyp As String) As RegKey
        Dim rk As New RegKey
        rk.Hive = "HKEY_LOCAL_MACHINE"
        rk.Software = "SOFTWARE"
        If (rktyp = "sw") Then
            rk.Company = My.Application.Info.CompanyName
            rk.Application = EntryAssembly.GetName.Name
            rk.Version = My.Application.Info.Version.ToString
            rk.Path = rk.Hive + "\" + rk.Software + "\" + rk.Company + "\" + rk.Application + "\" + rk.Version
            rk.Values = New List(Of KeyValuePair(Of String, String))
            rk.Values.Add(New KeyValuePair(Of String, String)("", "Trial Class"))
            rk.Values.Add(New KeyValuePair(Of String, String)("FSCode", code))
        ElseIf (rktyp = "cl") Then
            rk.Company = "Classes"
            rk.Application = "CLSID"
            rk.Version = "{" + Me.guid_val.ToUpper + "}"
            rk.Path = rk.Hive + "\" + rk.Software + "\" + rk.Company + "\" + rk.Application + "\" + rk.Version
            rk.Values = New List(Of KeyValuePair(Of String, String))
            rk.Values.Add(New KeyValuePair(Of String, String)("", "FilePlaybackTerminal Class"))
            rk.SubKeys = New List(Of RegKey)
            Dim rksub1 As New RegKey
            rksub1.Path = rk.Path + "\InprocServer32"
            rksub1.Values = New List(Of KeyValuePair(Of String, String))
            rksub1.Values.Add(New KeyValuePair(Of String, String)("", "C:\WINDOWS\system32\termmgr.dll"))
            rksub1.Values.Add(New KeyValuePair(Of String, String)("ThreadingModel", "both"))
            rk.SubKeys.Add(rksub1)
            Dim rksub2 As New RegKey
            rksub2.Path = rk.Path + "\ProgID"
            rksub2.Values = New List(Of KeyValuePair(Of String, String))
            rksub2.Values.Add(New KeyValuePair(Of String, String)("", "FilePlaybackTerminal.FilePlaybackTerminal.1"))
            rk.SubKeys.Add(rksub2)
        Else
            rk = New RegKey
        End If
        Return rk
    End Function

    ''' <summary>
    ''' Registry.GetValue, answering Nothing for a key that does not exist, as .NET Framework does.
    ''' </summary>
    Private Function reg_value(ByVal path As String, ByVal name As String, ByVal def As Object) As Object
        ' The path carries the hive name first, so the text after the first backslash is the
        ' subkey below HKEY_LOCAL_MACHINE.
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(path.Substring(path.IndexOf("\") + 1))
            If key Is Nothing Then Return Nothing
        End Using
        ' Once the key exists, a missing value name returns def instead of Nothing.
        Return Registry.GetValue(path, name, def)
    End Function

    ''' <summary>
    ''' Writes every value of the application key, creating the key if needed. The first failure
    ''' sets errors(2) and skips the remaining values. The RegKey is returned so the caller can
    ''' delete its path.
    ''' </summary>
    Protected Function write_fsc() As RegKey
        Dim rk2 As RegKey = rkn("sw")
        Try
            For Each ikv As KeyValuePair(Of String, String) In rk2.Values
                Registry.SetValue(rk2.Path, ikv.Key, ikv.Value)
            Next
        Catch ex As Exception
            Me.errors(2) = True
            log(ex.Message)
        End Try
        Return rk2
    End Function

    ''' <summary>
    ''' For each expected value it appends "00." if the key is missing, "11." if the value matches,
    ''' and "10." if it differs, then appends the raw FSCode. A missing key gives "00.00" once the
    ''' trailing dot is removed. A present key with matching values gives "11.11." followed by the
    ''' code.
    ''' </summary>
    Protected Function read_fsc() As String
        Dim rk2 As RegKey = rkn("sw")
        Dim kref As String = "KeyNotFound"
        Dim v As Object
        Dim v2 As String = ""
        For Each vp In rk2.Values
            v = reg_value(rk2.Path, vp.Key, kref)
            If v Is Nothing Then
                v2 &= "00."
            Else
                v2 &= "1"
                If (CStr(v) = vp.Value) Then v2 &= "1." Else v2 &= "0."
            End If
        Next
        ' A missing key makes this Nothing, which & adds as nothing, leaving the trailing dot for
        ' the next step to remove.
        Dim code As String = reg_value(rk2.Path, "FSCode", kref)
        v2 &= code
        If v2.EndsWith(".") Then v2 = v2.Remove(v2.LastIndexOf("."))
        Return v2
    End Function

    ''' <summary>
    ''' Writes the class key's own values and then each subkey's values. The first failure sets
    ''' errors(3) and skips the rest.
    ''' </summary>
    Protected Function write_cls() As RegKey
        Dim rk2 As RegKey = rkn("cl")
        Try
            For Each ikv As KeyValuePair(Of String, String) In rk2.Values
                Registry.SetValue(rk2.Path, ikv.Key, ikv.Value)
            Next
            For Each sk As RegKey In rk2.SubKeys
                For Each ikv As KeyValuePair(Of String, String) In sk.Values
                    Registry.SetValue(sk.Path, ikv.Key, ikv.Value)
                Next
            Next
        Catch ex As Exception
            Me.errors(3) = True
            log(ex.Message)
        End Try
        Return rk2
    End Function

    Protected Function read_cls() As String
        Dim rk2 As RegKey = rkn("cl")
        Dim kref As String = "KeyNotFound"
        Dim v As Object
        Dim v2 As String = ""
        For Each vp In rk2.Values
            v = reg_value(rk2.Path, vp.Key, kref)
            If v Is Nothing Then
                v2 &= "00."
            Else
                v2 &= "1"
                If (CStr(v) = vp.Value) Then v2 &= "1." Else v2 &= "0."
            End If
        Next
        For Each sk As RegKey In rk2.SubKeys
            For Each vp In sk.Values
                v = reg_value(sk.Path, vp.Key, kref)
                If v Is Nothing Then
                    v2 &= "00."
                Else
                    v2 &= "1"
                    If (CStr(v) = vp.Value) Then v2 &= "1." Else v2 &= "0."
                End If
            Next
        Next
        ' There are always four values, so v2 is never empty and holds a dot to cut.
        Return v2.Remove(v2.LastIndexOf("."))
    End Function
#End Region

#Region "determining entry-assembly"

    ''' <summary>
    ''' GetEntryAssembly can be Nothing when the process was not started from a managed executable.
    ''' The fallback then looks for a loaded assembly whose file location equals the base directory
    ''' plus the AppDomain's friendly name. It returns Nothing if none matches.
    ''' </summary>
    Private Function EntryAssembly() As System.Reflection.Assembly
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
        If (assembly Is Nothing) Then
            Dim NamesToCheck As String = AppDomain.CurrentDomain.BaseDirectory & AppDomain.CurrentDomain.FriendlyName
            For Each asm As System.Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If asm.Location = NamesToCheck Then
                    assembly = asm
                    Exit For
                End If
            Next
        End If
        Return assembly
    End Function

    ''' <summary>
    ''' The entry assembly must carry a GuidAttribute, because everything derived in init depends on
    ''' this value.
    ''' </summary>
    Protected Overridable Function get_guid_value() As String
        Dim atr As Attribute = Attribute.GetCustomAttribute(EntryAssembly(), GetType(System.Runtime.InteropServices.GuidAttribute))
        Return DirectCast(atr, Runtime.InteropServices.GuidAttribute).Value
    End Function

#End Region

#Region "accessing messages"

    ''' <summary>
    ''' nr indexes 0 to 2 (the two errors, then the title). Languages other than "ger" and "eng"
    ''' yield an empty string.
    ''' </summary>
    Public Shared ReadOnly Property Messages(ByVal lng As String, ByVal nr As Integer) As String
        Get
            If lng = "ger" Then Return msg_german(nr)
            If lng = "eng" Then Return msg_english(nr)
            Return ""
        End Get
    End Property

#End Region

#Region "generating Write-Read Property"
    Public Property EndDate() As DateTime
        Get
            ' The class key and the application key must both be fully present and matching before
            ' the stored code is trusted.
            Dim sdt As String = read_cls()
            Dim edt As String = read_fsc()
            If (sdt = "11.11.11.11" AndAlso edt.StartsWith("11.11.")) Then
                ' Skips the leading "11.11." of the status string, leaving only the stored
                ' ciphertext.
                Me.code = edt.Substring(6)
                Dim e_str As String = decr_fscode(Me.code)
                Dim e_dt As Date
                ' Text that decrypts but does not parse yields a fixed fallback date, while
                ' missing or mismatched keys yield the default Date value in the Else branch.
                If Date.TryParse(e_str, e_dt) Then Return e_dt Else Return Date.Parse("01/01/1900")
            Else
                Dim ndt As Date
                Return ndt
            End If
        End Get
        Set(ByVal value As Date)
            Dim sdt As String = read_cls()
            Dim edt As String = read_fsc()
            Dim ins As Date = My.Settings.InstallDate
            ' The setter writes only when neither key exists and the saved InstallDate still holds
            ' its fixed sentinel, so a second assignment changes nothing.
            If (sdt = "00.00.00.00" AndAlso edt = "00.00" AndAlso ins = New Date(1910, 10, 19)) Then
                ' set InstallDate and write CLS etc.
                Dim Key As Object = Nothing
                Dim rk As RegKey = write_cls()
                If errors(3) Then
                    Key = reg_value(rk.Path, "", "NoKey")
                    If (Key IsNot Nothing) Then Registry.LocalMachine.DeleteSubKeyTree(rk.Path.Substring(rk.Path.IndexOf("\") + 1))
                Else
                    ' code must be set before write_fsc, because rkn("sw") copies it into the
                    ' FSCode value at that moment. The date's text form depends on the current
                    ' culture, and the getter parses it with Date.TryParse under the current
                    ' culture.
                    Me.code = encr_fscode(value.ToString)
                    If errors(0) Then
                        Key = reg_value(rk.Path, "", "NoKey")
                        If (Key IsNot Nothing) Then Registry.LocalMachine.DeleteSubKeyTree(rk.Path.Substring(rk.Path.IndexOf("\") + 1))
                    Else
                        Dim rk2 As RegKey = write_fsc()
                        ' When the application key fails, both it and the already written class
                        ' key are removed, so the next run sees "00" codes again.
                        If errors(2) Then
                            Key = reg_value(rk2.Path, "", "NoKey")
                            If (Key IsNot Nothing) Then Registry.LocalMachine.DeleteSubKeyTree(rk2.Path.Substring(rk2.Path.IndexOf("\") + 1))
                            Key = reg_value(rk.Path, "", "NoKey")
                            If (Key IsNot Nothing) Then Registry.LocalMachine.DeleteSubKeyTree(rk.Path.Substring(rk.Path.IndexOf("\") + 1))
                        Else
                            ' Saving a real date ends the first-run condition checked above.
                            My.Settings.InstallDate = Date.Now
                            My.Settings.Save()
                        End If
                    End If
                End If
            End If
        End Set
    End Property
#End Region

#Region "logging"
    <Diagnostics.DebuggerStepThrough()> _
    Private Sub log(ByVal msg As String)
        ' Forwards to the shared event, so messages from every instance reach the same
        ' subscribers.
        logging.log(msg)
    End Sub

    Public Class logging

        ''' <summary>
        ''' triggers the Event containing logged Messages
        ''' </summary>
        ''' <param name="msg">Message for Event</param>
        <Diagnostics.DebuggerStepThrough()> _
        Public Shared Sub log(ByVal msg As String)
            ' With no handler attached, RaiseEvent does nothing, so messages are simply dropped.
            RaiseEvent messagelogged(msg)
        End Sub
        
        ''' <summary>
        ''' Returns the logged Message as String
        ''' </summary>
        ''' <param name="logs">Message String</param>
        Public Shared Event messagelogged(ByVal logs As String)


    End Class
#End Region

End Class
