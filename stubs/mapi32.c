/* Stand-in for Windows' Simple MAPI (MAPI32.DLL) and the mail program behind it: MAPISendMail
   records the message that it is handed in the host log ($WINDOWS_HOST_LOG) instead of showing
   it, and returns success. stubs/windows builds it as MAPI32.DLL. The structures are those of
   Simple MAPI, where ULONG and FLAGS are 32 bits. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

typedef struct {
    uint32_t ulReserved, ulRecipClass;
    char *lpszName, *lpszAddress;
    uint32_t ulEIDSize;
    void *lpEntryID;
} MapiRecipDesc;

typedef struct {
    uint32_t ulReserved;
    char *lpszSubject, *lpszNoteText, *lpszMessageType, *lpszDateReceived, *lpszConversationID;
    uint32_t flFlags;
    MapiRecipDesc *lpOriginator;
    uint32_t nRecipCount;
    MapiRecipDesc *lpRecips;
    uint32_t nFileCount;
    void *lpFiles;
} MapiMessage;

uint32_t MAPISendMail(uintptr_t lhSession, uintptr_t ulUIParam, MapiMessage *lpMessage, uint32_t flFlags, uint32_t ulReserved)
{
    FILE *log = fopen(getenv("WINDOWS_HOST_LOG"), "a");
    uint32_t i;

    if (log == NULL)
        return 2; /* MAPI_E_FAILURE */
    fprintf(log, "MAPISendMail flags=0x%x", flFlags);
    for (i = 0; i < lpMessage->nRecipCount; i++)
        fprintf(log, " to=<%s>", lpMessage->lpRecips[i].lpszAddress);
    fprintf(log, " subject=<%s> body=<%s>\n", lpMessage->lpszSubject, lpMessage->lpszNoteText);
    fclose(log);
    return 0; /* SUCCESS_SUCCESS */
}
