/* Stand-in for Wit2450Driver.dll, the driver of the 2.4 GHz radio in the CS10/CS15 field
 * controller. No such radio exists here: this library keeps the settings the program makes
 * (on/off, channel 0..15, remote/base mode, response timeout) and answers as the driver does, so
 * that the program goes on to open the radio's serial port. The C++-decorated entry points of
 * the original are mapped to these names by a <dllentry> in NorbeTia.Schnittstellen.dll.config. */

enum Radio2450ResultT {
    RADIO2450_OK = 0,
    RADIO2450_NO_RESPONSE = 1,
    RADIO2450_WRITE_ERROR = 2,
    RADIO2450_BAD_RESULT = 3,
    RADIO2450_INVALID_PARAM = 4,
    RADIO2450_GPIO_FAULT = 5,
    RADIO2450_PORT_FAULT = 6,
    RADIO2450_GENERIC_ERROR = 10
};

enum RadioTransceiverModeT { RADIO2450_REMOTE = 0, RADIO2450_BASE = 1 };

#define RADIO2450_CHANNEL_MAX 15u

static int radio_on = 0;
static unsigned int channel = 0, saved_channel = 0;
static int mode = RADIO2450_REMOTE, saved_mode = RADIO2450_REMOTE;
static int response_timeout_ms = 1000;

int SwitchOnRadio2450(unsigned int timeout_ms)
{
    (void)timeout_ms;
    radio_on = 1;
    channel = saved_channel;
    mode = saved_mode;
    return RADIO2450_OK;
}

int SwitchOffRadio2450(void)
{
    radio_on = 0;
    return RADIO2450_OK;
}

int GetChannelRadio2450(unsigned int *channel_out)
{
    if (!radio_on) return RADIO2450_NO_RESPONSE;
    if (channel_out == 0) return RADIO2450_INVALID_PARAM;
    *channel_out = channel;
    return RADIO2450_OK;
}

int SetChannelRadio2450(unsigned int new_channel)
{
    if (!radio_on) return RADIO2450_NO_RESPONSE;
    if (new_channel > RADIO2450_CHANNEL_MAX) return RADIO2450_INVALID_PARAM;
    channel = new_channel;
    return RADIO2450_OK;
}

int GetRadioMode(int *mode_out)
{
    if (!radio_on) return RADIO2450_NO_RESPONSE;
    if (mode_out == 0) return RADIO2450_INVALID_PARAM;
    *mode_out = mode;
    return RADIO2450_OK;
}

int SetRadioMode(int new_mode)
{
    if (!radio_on) return RADIO2450_NO_RESPONSE;
    if (new_mode != RADIO2450_REMOTE && new_mode != RADIO2450_BASE) return RADIO2450_INVALID_PARAM;
    mode = new_mode;
    return RADIO2450_OK;
}

int SaveRadio2450Settings(void)
{
    if (!radio_on) return RADIO2450_NO_RESPONSE;
    saved_channel = channel;
    saved_mode = mode;
    return RADIO2450_OK;
}

void SetTimeOutForResponse(int timeout_ms)
{
    response_timeout_ms = timeout_ms;
}
