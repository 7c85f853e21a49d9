/* Stand-in for REA_ZVT.dll, the card payment terminal's driver: the real one belongs to the
   device and is not to be had here. It drives no terminal. It keeps one logged-in flag and
   answers each call by writing its own export name, one space and the caller's text back into
   the caller's buffer, so a caller can see which function it reached and with what. */
#include <string.h>

#define BUFFER_SIZE 336

static int logged_in;

/* While not logged in, only Anmelden and READ_DLLVERS answer; the others give -1 and leave
   the buffer as it is. Otherwise the buffer becomes "NAME text", NUL-terminated, within
   BUFFER_SIZE bytes, and the result is 0. */
static short answer(const char *name, char *buffer, int needs_login)
{
    char text[BUFFER_SIZE];
    size_t name_length = strlen(name);
    size_t text_length;

    if (needs_login && !logged_in)
        return -1;
    text_length = strnlen(buffer, BUFFER_SIZE - name_length - 2);
    memcpy(text, buffer, text_length);
    memcpy(buffer, name, name_length);
    buffer[name_length] = ' ';
    memcpy(buffer + name_length + 1, text, text_length);
    buffer[name_length + 1 + text_length] = '\0';
    return 0;
}

short Anmelden(char *buffer)
{
    logged_in = 1;
    return answer("Anmelden", buffer, 0);
}

short Abmelden(char *buffer)
{
    short result = answer("Abmelden", buffer, 1);
    logged_in = 0;
    return result;
}

short Autorisieren(char *buffer) { return answer("Autorisieren", buffer, 1); }
short Gutschrift(char *buffer) { return answer("Gutschrift", buffer, 1); }
short Storno(char *buffer) { return answer("Storno", buffer, 1); }
short Beleg_Dup(char *buffer) { return answer("Beleg_Dup", buffer, 1); }
short DFUE_Diagnose(char *buffer) { return answer("DFUE_Diagnose", buffer, 1); }
short ECInitialisieren(char *buffer) { return answer("ECInitialisieren", buffer, 1); }
short Kassenabschluss(char *buffer) { return answer("Kassenabschluss", buffer, 1); }
short READ_DLLVERS(char *buffer) { return answer("READ_DLLVERS", buffer, 0); }
