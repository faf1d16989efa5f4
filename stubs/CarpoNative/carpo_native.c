/*
 * Stand-in for the instrument side of the Carpo-based proxy drivers: the SDK's native driver
 * manager, the native Carpo drivers and the Brimeto.Brasatec.CSWrapped.* libraries that the SWIG
 * wrappers of 042-046 P/Invoke. Built by the machine's gcc into libcarpo_native.so
 * (stubs/CarpoNative/CarpoNative.targets) and mapped by a Mono <dllmap> in each wrapper
 * assembly's .config. It loads a driver and creates its sensor as plain native objects; there is
 * no instrument behind them, so a sensor is never connected and a connect attempt ends, through the
 * wrappers' own error path (the registered Brasatec exception callback), in a connection error.
 * Only the entry points that run without an instrument are here: Mono resolves the others lazily
 * and never needs them.
 */
#include <stdlib.h>
#include <string.h>

#define EXPORT __attribute__((visibility("default")))

typedef void (*exception_cb)(const char *message);
typedef void (*argument_exception_cb)(const char *message, const char *param);
typedef void (*brasatec_exception_cb)(int module_identifier, int error_kind, const char *message);
typedef const char *(*string_cb)(const char *text);

/* The error kinds of BrimetoBrasatecCommonPINVOKE.BrasatecExceptionHelper. */
#define ERROR_KIND_CONNECTION 2

/* ConnectionStateProxy.CS_DISCONNECTED */
#define CONNECTION_STATE_DISCONNECTED 2

typedef struct carpo_object {
    int kind;
    char *name;
    int connection_type;
    int parameter_type;
    int port;
} carpo_object;

enum { OBJ_LICENSE = 1, OBJ_DRIVER_MANAGER, OBJ_DRIVER, OBJ_DRIVER_INFORMATION, OBJ_SENSOR, OBJ_VECTOR, OBJ_SETTINGS, OBJ_LISTENER, OBJ_CONNECTION_PARAMETER, OBJ_COMMUNICATOR };

static brasatec_exception_cb brasatec_exception;
static int common_module_identifier;
static carpo_object driver_manager = { OBJ_DRIVER_MANAGER, NULL, 0 };
static char *driver_log_file_path;

static carpo_object *new_object(int kind, const char *name)
{
    carpo_object *o = calloc(1, sizeof(carpo_object));
    o->kind = kind;
    o->name = name ? strdup(name) : NULL;
    return o;
}

static char *copy_string(const char *s)
{
    return strdup(s ? s : "");
}

/* ---- module registration (each wrapper module registers its callbacks once) ---- */
#define MODULE_REGISTRATION(module)                                                                            \
    EXPORT void SWIGRegisterExceptionCallbacks_##module(exception_cb a, exception_cb b, exception_cb c,        \
                                                        exception_cb d) { (void)a; (void)b; (void)c; (void)d; } \
    EXPORT void SWIGRegisterExceptionArgumentCallbacks_##module(argument_exception_cb a,                       \
                                                                argument_exception_cb b,                       \
                                                                argument_exception_cb c) { (void)a; (void)b; (void)c; } \
    EXPORT void SWIGRegisterStringCallback_##module(string_cb cb) { (void)cb; }

MODULE_REGISTRATION(BrimetoBrasatecCommon)
MODULE_REGISTRATION(BrimetoBrasatecTotalStation)
MODULE_REGISTRATION(BrimetoBrasatecVision)
MODULE_REGISTRATION(BrimetoBrasatecScanner)
MODULE_REGISTRATION(BrimetoBrasatecGnss)

EXPORT void BrasatecExceptionRegisterCallback(brasatec_exception_cb cb) { brasatec_exception = cb; }
EXPORT void SetModuleTypeIdentifier_BrimetoBrasatecCommon(int identifier) { common_module_identifier = identifier; }
EXPORT void SetModuleTypeIdentifier_BrimetoBrasatecTotalStation(int identifier) { (void)identifier; }
EXPORT void SetModuleTypeIdentifier_BrimetoBrasatecVision(int identifier) { (void)identifier; }
EXPORT void SetModuleTypeIdentifier_BrimetoBrasatecScanner(int identifier) { (void)identifier; }
EXPORT void SetModuleTypeIdentifier_BrimetoBrasatecGnss(int identifier) { (void)identifier; }

static void raise_error(int kind, const char *message)
{
    if (brasatec_exception)
        brasatec_exception(common_module_identifier, kind, message);
}

/* ---- driver manager ---- */
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_getDriverManagerInstance(void) { return &driver_manager; }

EXPORT void CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_setDriverLogFilePath(carpo_object *self, const char *path)
{
    (void)self;
    free(driver_log_file_path);
    driver_log_file_path = copy_string(path);
}

EXPORT char *CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_getDriverLogFilePath(carpo_object *self)
{
    (void)self;
    return copy_string(driver_log_file_path);
}

/* A driver is the named native library, loaded under the application's licence. */
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_IDriverManagerProxy_loadDriver(carpo_object *self, const char *library,
                                                                              carpo_object *license)
{
    (void)self;
    (void)license;
    return new_object(OBJ_DRIVER, library);
}

EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_IDriverProxy_createSensor(carpo_object *driver)
{
    return new_object(OBJ_SENSOR, driver ? driver->name : NULL);
}

EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_IDriverProxy_getDriverInformation(carpo_object *driver)
{
    return new_object(OBJ_DRIVER_INFORMATION, driver ? driver->name : NULL);
}

EXPORT char *CSharp_BrimetoBrasatecCommon_IDriverInformationProxy_getLicenseName(carpo_object *information)
{
    return copy_string(information ? information->name : NULL);
}

/* ---- licence and listener objects handed to the native side by the managed wrappers ---- */
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_new_IApplicationLicenseProxy(void) { return new_object(OBJ_LICENSE, NULL); }
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_new_IConnectionStateChangedListenerProxy(void) { return new_object(OBJ_LISTENER, NULL); }
EXPORT void CSharp_BrimetoBrasatecCommon_IApplicationLicenseProxy_director_connect(carpo_object *self) { (void)self; }
EXPORT void CSharp_BrimetoBrasatecCommon_IConnectionStateChangedListenerProxy_director_connect(carpo_object *self) { (void)self; }

/* A communicator the application hands to the driver; the stand-in keeps no callbacks of it. */
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_new_ICommunicatorProxy(void) { return new_object(OBJ_COMMUNICATOR, NULL); }
EXPORT void CSharp_BrimetoBrasatecCommon_ICommunicatorProxy_director_connect(carpo_object *self) { (void)self; }

/* A sensor without an instrument never changes its state, so listeners are only accepted. */
EXPORT void CSharp_BrimetoBrasatecCommon_ISensorProxy_addConnectionStateChangedListener(carpo_object *self, carpo_object *l) { (void)self; (void)l; }
EXPORT void CSharp_BrimetoBrasatecCommon_ISensorProxy_removeConnectionStateChangedListener(carpo_object *self, carpo_object *l) { (void)self; (void)l; }

/* ---- connection ---- */
/* The Carpo drivers' own code and metadata (001, 002, 008, 011, 028) name no connection type, so
 * a sensor's list of supported connection types is empty. */
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_ISensorProxy_listSupportedConnectionTypes(carpo_object *sensor)
{
    (void)sensor;
    return new_object(OBJ_VECTOR, NULL);
}
EXPORT unsigned int CSharp_BrimetoBrasatecCommon_ConnectionTypeVector_size(carpo_object *self) { (void)self; return 0; }

EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_new_IConnectionParameterVector__SWIG_0(void) { return new_object(OBJ_VECTOR, NULL); }
EXPORT unsigned int CSharp_BrimetoBrasatecCommon_IConnectionParameterVector_size(carpo_object *self) { (void)self; return 0; }

EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_new_ConnectionSettingsProxy__SWIG_0(int connection_type)
{
    carpo_object *o = new_object(OBJ_SETTINGS, NULL);
    o->connection_type = connection_type;
    return o;
}

EXPORT int CSharp_BrimetoBrasatecCommon_ISensorProxy_getConnectionState(carpo_object *sensor)
{
    (void)sensor;
    return CONNECTION_STATE_DISCONNECTED;
}

EXPORT void CSharp_BrimetoBrasatecCommon_ISensorProxy_connect(carpo_object *sensor, carpo_object *settings)
{
    (void)settings;
    raise_error(ERROR_KIND_CONNECTION, sensor && sensor->name
                                           ? "No instrument is connected to this driver."
                                           : "No instrument is connected.");
}

/* ---- connection parameters: plain records of the values an application sets ---- */
#define SERIAL_DEFAULT_PORT 1

EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_ISensorProxy_createConnectionParameter(carpo_object *sensor, int parameter_type)
{
    carpo_object *o = new_object(OBJ_CONNECTION_PARAMETER, NULL);
    (void)sensor;
    o->parameter_type = parameter_type;
    o->port = SERIAL_DEFAULT_PORT;
    return o;
}

EXPORT int CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getConnectionParameterType(carpo_object *parameter)
{
    return parameter ? parameter->parameter_type : -1;
}

/* The settings views of a parameter are the parameter itself. */
EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_IConnectionParameterProxy_getSerialSettings(carpo_object *parameter) { return parameter; }
EXPORT int CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialSettingsProxy_getPort(carpo_object *parameter) { return parameter->port; }
EXPORT void CSharp_BrimetoBrasatecCommon_IConnectionParameterSerialSettingsProxy_setPort(carpo_object *parameter, int port) { parameter->port = port; }

/* ---- deleting the objects the wrappers own ---- */
static void delete_object(carpo_object *o)
{
    if (!o || o == &driver_manager)
        return;
    free(o->name);
    free(o);
}

/* The driver frees the sensor it created. */
EXPORT void CSharp_BrimetoBrasatecCommon_IDriverProxy_destroySensor(carpo_object *driver, carpo_object *sensor)
{
    (void)driver;
    delete_object(sensor);
}

#define DELETE_FUNCTION(type) EXPORT void CSharp_BrimetoBrasatecCommon_delete_##type(carpo_object *o) { delete_object(o); }
DELETE_FUNCTION(IApplicationLicenseProxy)
DELETE_FUNCTION(IConnectionStateChangedListenerProxy)
DELETE_FUNCTION(ICommunicatorProxy)
DELETE_FUNCTION(IDriverProxy)
DELETE_FUNCTION(IDriverInformationProxy)
DELETE_FUNCTION(ISensorProxy)
DELETE_FUNCTION(IConnectionParameterVector)
DELETE_FUNCTION(ConnectionTypeVector)
DELETE_FUNCTION(ConnectionSettingsProxy)
DELETE_FUNCTION(IDriverManagerProxy)
DELETE_FUNCTION(IConnectionParameterProxy)

/* ---- upcasts: every native object is its own base, so an upcast keeps the pointer ---- */
#define UPCAST_FUNCTION(type) EXPORT carpo_object *CSharp_BrimetoBrasatecCommon_##type##_SWIGUpcast(carpo_object *o) { return o; }
UPCAST_FUNCTION(ISensorProxy)
UPCAST_FUNCTION(IConnectionParameterSerialSettingsProxy)
UPCAST_FUNCTION(IConnectionParameterExternalSettingsProxy)
