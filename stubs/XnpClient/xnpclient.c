/* Stand-in for the native XNP client library "XnpClient" (the link to an SX-series instrument over
 * TCP or serial radio), which the driver's XnpClientApi P/Invokes. No instrument is reachable here:
 * a link can be created, but activating or connecting it reports XnpClientResult.NotConnected, and
 * every send on it does too, so the driver takes its own connection error path. */
#include <stdint.h>
#include <string.h>

enum { XNP_OK = 0, XNP_NOT_CONNECTED = 2, XNP_INVALID_LINK = 4, XNP_INVALID_PARAMETER = 5 };

static uint32_t next_link = 1;

static int create_link(uint32_t *linkHandle)
{
    if (linkHandle == NULL)
        return XNP_INVALID_PARAMETER;
    *linkHandle = next_link++;
    return XNP_OK;
}

int XnpConnectLink(const char *ip, const char *port, uint32_t timeout, void *ev, void *conn,
                   uint32_t *linkHandle, uint32_t *clientAddress)
{
    if (clientAddress) *clientAddress = 0;
    return XNP_NOT_CONNECTED;
}

int XnpConnectLinkEx(const char *ip, const char *port, uint32_t timeout, void *ev, void *conn,
                     uint32_t *linkHandle, uint32_t *clientAddress, uint32_t ping)
{
    if (clientAddress) *clientAddress = 0;
    return XNP_NOT_CONNECTED;
}

int XnpConnectLinkCirronet(const void *port, int8_t net, uint8_t key, uint32_t timeout, void *ev,
                           void *conn, uint32_t *linkHandle, uint32_t *clientAddress, uint32_t ping,
                           int carrier)
{
    if (clientAddress) *clientAddress = 0;
    return XNP_NOT_CONNECTED;
}

int XnpCreateLinkTcp(const char *ip, const char *port, void *ev, void *conn, uint32_t *linkHandle,
                     uint32_t ping)
{
    return create_link(linkHandle);
}

int XnpCreateLinkCirronet(const void *port, int8_t net, uint8_t key, void *ev, void *conn,
                          uint32_t *linkHandle, uint32_t ping, int carrier)
{
    return create_link(linkHandle);
}

int XnpActivateLink(uint32_t linkHandle, uint32_t timeout, uint32_t *clientAddress)
{
    if (clientAddress) *clientAddress = 0;
    return linkHandle == 0 ? XNP_INVALID_LINK : XNP_NOT_CONNECTED;
}

int XnpDisconnectLink(uint32_t linkHandle) { return XNP_OK; }

int SwitchLinkToTcp(uint32_t linkHandle, const char *ip, const char *port, uint32_t ct, uint32_t pt)
{
    return XNP_NOT_CONNECTED;
}

int SwitchLinkToCirronet(uint32_t linkHandle, const void *port, int8_t net, uint8_t key, uint32_t ct,
                         uint32_t pt, int carrier)
{
    return XNP_NOT_CONNECTED;
}

int XnpSetupConnection(uint32_t linkHandle, uint32_t deviceAddress, void *ev) { return XNP_NOT_CONNECTED; }

int XnpDeleteConnection(uint32_t linkHandle, uint32_t deviceAddress) { return XNP_NOT_CONNECTED; }

int XnpSendRequest(uint32_t linkHandle, uint32_t deviceAddress, int requestLength, const uint8_t *request,
                   int *responseLength, uint8_t *response, int useCounter)
{
    if (responseLength) *responseLength = 0;
    return XNP_NOT_CONNECTED;
}

int XnpSendEvent(uint32_t linkHandle, uint32_t deviceAddress, int length, const uint8_t *buffer, int useCounter)
{
    return XNP_NOT_CONNECTED;
}

int SetRawCallbacks(uint32_t linkHandle, void *receive, void *send) { return XNP_OK; }

int SetClientTraceCallbacks(uint32_t linkHandle, void *isActive, void *traceEvent) { return XNP_OK; }

int XnpGetServerProtocolInfo(uint32_t linkHandle, char *tag, int *tagSize, uint16_t *version)
{
    if (tag && tagSize && *tagSize > 0) tag[0] = '\0';
    if (tagSize) *tagSize = 0;
    if (version) *version = 0;
    return XNP_NOT_CONNECTED;
}
