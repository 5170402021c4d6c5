Imports System.Runtime.InteropServices

'************************************************************************
'* Class     : MAPI
'* Purpose   : Hands a message to Windows' Simple MAPI, so that the user's mail program
'*             shows it to be edited and sent.
'************************************************************************
Public Class MAPI

    ''' <summary>
    ''' MAPI_LOGON_UI and MAPI_DIALOG are ORed in SendMailPopup, so the flags are 1 Or 8 = 9. MAPI
    ''' may prompt for a logon, and it shows the message for editing rather than sending it at once.
    ''' </summary>
    Private Const MAPI_LOGON_UI As Integer = &H1
    Private Const MAPI_DIALOG As Integer = &H8
    ''' <summary>
    ''' This is the only recipient class that AddRecipientTo sets.
    ''' </summary>
    Private Const MAPI_TO As Integer = 1

    ''' <summary>
    ''' The field order and the ANSI string marshalling must match Simple MAPI's native message
    ''' layout. Strings left unset go as null pointers.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Structure MapiMessage
        Public ulReserved As Integer
        Public lpszSubject As String
        Public lpszNoteText As String
        Public lpszMessageType As String
        Public lpszDateReceived As String
        Public lpszConversationID As String
        Public flFlags As Integer
        ''' <summary>
        ''' lpOriginator and lpFiles stay zero and nFileCount stays 0, so the message has no
        ''' originator and no attachments.
        ''' </summary>
        Public lpOriginator As IntPtr
        Public nRecipCount As Integer
        ''' <summary>
        ''' lpRecips points to the unmanaged block that SendMailPopup fills with nRecipCount
        ''' recipient structures.
        ''' </summary>
        Public lpRecips As IntPtr
        Public nFileCount As Integer
        Public lpFiles As IntPtr
    End Structure

    ''' <summary>
    ''' Each recipient is copied into unmanaged memory with this sequential ANSI layout, one element
    ''' after another.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Structure MapiRecipDesc
        Public ulReserved As Integer
        Public ulRecipClass As Integer
        Public lpszName As String
        Public lpszAddress As String
        Public ulEIDSize As Integer
        Public lpEntryID As IntPtr
    End Structure

    ''' <summary>
    ''' It is called with a zero session handle, so MAPI opens its own session. ByRef hands it a
    ''' pointer to the marshalled message.
    ''' </summary>
    <DllImport("MAPI32.DLL", CharSet:=CharSet.Ansi)>
    Private Shared Function MAPISendMail(ByVal lhSession As IntPtr, ByVal ulUIParam As IntPtr, ByRef lpMessage As MapiMessage, ByVal flFlags As Integer, ByVal ulReserved As Integer) As Integer
    End Function

    ''' <summary>
    ''' The list lives as long as the object and is never cleared, so each SendMailPopup addresses
    ''' every recipient added so far.
    ''' </summary>
    Private mp_oRecipients As New List(Of MapiRecipDesc)

    '************************************************************************
    '* Procedure : AddRecipientTo()
    '* Purpose   : Add a "To" recipient.
    '************************************************************************
    Public Sub AddRecipientTo(ByVal sAddress As String)

        Dim oRecipient As New MapiRecipDesc

        oRecipient.ulRecipClass = MAPI_TO
        ' The display name is the bare address, and the address carries the SMTP: type prefix,
        ' e.g. name@host becomes SMTP:name@host.
        oRecipient.lpszName = sAddress
        oRecipient.lpszAddress = "SMTP:" & sAddress
        mp_oRecipients.Add(oRecipient)

    End Sub

    '************************************************************************
    '* Procedure : SendMailPopup()
    '* Purpose   : Show the message in the mail program; returns MAPI's result code.
    '************************************************************************
    Public Function SendMailPopup(ByVal sSubject As String, ByVal sBody As String) As Integer

        Dim oMessage As New MapiMessage
        ' The unmanaged size is the stride of the recipient array: element i starts at lpRecips +
        ' i * lSize, e.g. element 2 at 2 * lSize.
        Dim lSize As Integer = Marshal.SizeOf(GetType(MapiRecipDesc))
        Dim i As Integer

        oMessage.lpszSubject = sSubject
        oMessage.lpszNoteText = sBody
        oMessage.nRecipCount = mp_oRecipients.Count
        oMessage.lpRecips = Marshal.AllocHGlobal(lSize * mp_oRecipients.Count)
        For i = 0 To mp_oRecipients.Count - 1
            ' False is passed because the fresh block holds no earlier structure to free. The ANSI
            ' string copies made here are freed by DestroyStructure in the Finally block.
            Marshal.StructureToPtr(mp_oRecipients(i), IntPtr.Add(oMessage.lpRecips, i * lSize), False)
        Next

        Try
            ' The MAPI result code goes back to the caller unchanged. The Finally block still runs
            ' after it is computed.
            Return MAPISendMail(IntPtr.Zero, IntPtr.Zero, oMessage, MAPI_LOGON_UI Or MAPI_DIALOG, 0)
        Finally
            For i = 0 To mp_oRecipients.Count - 1
                ' The string copies inside each element must be released before FreeHGlobal frees
                ' the block that holds their pointers.
                Marshal.DestroyStructure(IntPtr.Add(oMessage.lpRecips, i * lSize), GetType(MapiRecipDesc))
            Next
            Marshal.FreeHGlobal(oMessage.lpRecips)
        End Try

    End Function

End Class
