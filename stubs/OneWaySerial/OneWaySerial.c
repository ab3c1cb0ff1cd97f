/* Stand-in for OneWaySerial.dll, the native licence-key generator that
 * DotNETOneWaySerialWrapper.DNOWSerialWrapper.GetSerial calls. It stands for a licence
 * server, so it always refuses and makes no serial: whatever it is asked, it answers the
 * generator's return code -1 ("No Application ID"). The marshaler frees the returned text. */
#include <stdlib.h>
#include <string.h>

char *GetSerial(const char *serialPassword, int regOptions, int serialExpireDays, int regExpire,
                int regExpireDay, int regExpireMonth, int regExpireYear)
{
    (void)serialPassword; (void)regOptions; (void)serialExpireDays; (void)regExpire;
    (void)regExpireDay; (void)regExpireMonth; (void)regExpireYear;
    return strdup("-1");
}
