/*
 * Declares the thirteen devices this protocol knows, each as a DeviceDefinition subclass reporting
 * a fixed DeviceType number, a DeviceName string and an array of InterfaceDefinition entries that
 * pair an interface id with its name. ProtocolDefinition builds one instance of each class into a
 * single static array and hands that same array out through both its static Devices and its
 * virtual ProtocolDevices properties. Adding a device therefore takes a new class here plus a new
 * entry, with the size literal raised, in that array. Within this file every interface id is
 * paired with the same name wherever it recurs, and no two devices share a DeviceType.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// One of three devices with thirteen interfaces, and the only one here offering ServoFocus,
    /// ServoFocusService, CameraSTest, OneWireManagement and LaserPointerInternal.
    /// </summary>
    [Device]
    internal class CcbCameraDevice : DeviceDefinition
    {
        /// <summary>
        /// Returns the field itself, not a copy, so a caller that changes an element changes this
        /// device's list.
        /// </summary>
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        /// <summary>
        /// A fixed number per device class; the thirteen values in this file are all distinct,
        /// ranging from 3 (Pcs) to 26 (CoordTransformImpl).
        /// </summary>
        public override int DeviceType
        {
            get
            {
                return 23;
            }
        }

        /// <summary>
        /// The name string differs from the class name for several devices, such as Ccb_Camera,
        /// CoordTransformImpl, ImDebugImpl and Plummet_Camera.
        /// </summary>
        public override string DeviceName
        {
            get
            {
                return "Ccb_Camera";
            }
        }

        /// <summary>
        /// The size in brackets must equal the number of entries or the compiler rejects the
        /// initializer; entries keep the order written.
        /// </summary>
        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[13]
        {
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(16, "FileTransfer"),
            new InterfaceDefinition(22, "ServoFocus"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(27, "CameraS"),
            new InterfaceDefinition(38, "CoordTransform"),
            new InterfaceDefinition(39, "CameraSTest"),
            new InterfaceDefinition(51, "CameraDeveloper"),
            new InterfaceDefinition(24, "OneWireManagement"),
            new InterfaceDefinition(52, "ServoFocusService"),
            new InterfaceDefinition(55, "LaserPointerInternal")
        };
    }

    /// <summary>
    /// Lists only CoordTransform (id 38), the same entry Ccb_Camera lists. With ImDebugImpl, it is
    /// one of two devices here that carry no XnpInternal entry.
    /// </summary>
    [Device]
    internal class CoordTransformDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 26;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "CoordTransformImpl";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[1]
        {
            new InterfaceDefinition(38, "CoordTransform")
        };
    }

    /// <summary>
    /// Its nine interfaces include all four of DeflectionLoader's, plus the Deflection,
    /// DeflectionTest, Variables, CommonDiagnostics and GenericDevice entries.
    /// </summary>
    [Device]
    internal class DeflectionDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 18;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "Deflection";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[9]
        {
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(17, "Deflection"),
            new InterfaceDefinition(18, "DeflectionTest"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(19, "Stm32"),
            new InterfaceDefinition(35, "GenericFirmwareUpdate"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(42, "GenericDevice")
        };
    }

    /// <summary>
    /// DeviceType 19 here is not tied in code to interface id 19 (Stm32), which this device also
    /// lists; the two numbers come from different properties.
    /// </summary>
    [Device]
    internal class DeflectionLoaderDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 19;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "DeflectionLoader";
            }
        }

        /// <summary>
        /// These four entries repeat Deflection's ids and names exactly, so a changed id in one
        /// list must be matched in the other.
        /// </summary>
        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[4]
        {
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(19, "Stm32"),
            new InterfaceDefinition(35, "GenericFirmwareUpdate")
        };
    }

    /// <summary>
    /// DiagnosticManager, type 20, adds its own interface (26) and FileTransfer (16) to the shared
    /// base set.
    /// </summary>
    [Device]
    internal class DiagnosticManagerDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 20;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "DiagnosticManager";
            }
        }

        /// <summary>
        /// DeviceCommon, XnpInternal, Variables and CommonDiagnostics together appear on eight of
        /// the thirteen devices: this one, Ccb_Camera, Plummet_Camera, Deflection, Edm,
        /// InstrumentManager, Pcs and Tracker.
        /// </summary>
        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[6]
        {
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(26, "DiagnosticManager"),
            new InterfaceDefinition(16, "FileTransfer")
        };
    }

    /// <summary>
    /// Edm and Pcs both list Serial (23) and the three Mx35 entries (50, 46, 47), so a change to
    /// one of those id-name pairs has to be made in both lists to keep them consistent.
    /// </summary>
    [Device]
    internal class EdmDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 5;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "Edm";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[13]
        {
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(21, "EdmTest"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(23, "Serial"),
            new InterfaceDefinition(11, "Edm"),
            new InterfaceDefinition(50, "Mx35"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(35, "GenericFirmwareUpdate"),
            new InterfaceDefinition(44, "EdmService"),
            new InterfaceDefinition(46, "Mx35Service"),
            new InterfaceDefinition(47, "Mx35Test"),
            new InterfaceDefinition(42, "GenericDevice")
        };
    }

    /// <summary>
    /// Like CoordTransformImpl, a single-interface device with no XnpInternal or DeviceCommon
    /// entry; its ImDebug entry (37) is also listed by InstrumentManager.
    /// </summary>
    [Device]
    internal class ImDebugDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 25;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "ImDebugImpl";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[1]
        {
            new InterfaceDefinition(37, "ImDebug")
        };
    }

    /// <summary>
    /// InstrumentManager, type 16, has ten entries, including ImDebug, Panorama and
    /// CameraUserCalibration; Panorama and CameraUserCalibration appear on no other device here.
    /// </summary>
    [Device]
    internal class InstrumentManagerDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 16;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "InstrumentManager";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[10]
        {
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(14, "InstrumentManager"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(16, "FileTransfer"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(37, "ImDebug"),
            new InterfaceDefinition(48, "InstrumentManagerService"),
            new InterfaceDefinition(49, "Panorama"),
            new InterfaceDefinition(54, "CameraUserCalibration")
        };
    }

    /// <summary>
    /// Pcs has type 3, the lowest DeviceType here. AngleTest (12), ServoTest (20), PcsTest (15) and
    /// PcsService (36) appear only on this device.
    /// </summary>
    [Device]
    internal class PcsDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 3;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "Pcs";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[13]
        {
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(15, "PcsTest"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(23, "Serial"),
            new InterfaceDefinition(3, "Pcs"),
            new InterfaceDefinition(50, "Mx35"),
            new InterfaceDefinition(12, "AngleTest"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(20, "ServoTest"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(36, "PcsService"),
            new InterfaceDefinition(46, "Mx35Service"),
            new InterfaceDefinition(47, "Mx35Test")
        };
    }

    /// <summary>
    /// Every one of its seven interfaces is also listed by Ccb_Camera, though here CameraS comes
    /// first rather than DeviceCommon.
    /// </summary>
    [Device]
    internal class PlummetCameraDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 24;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "Plummet_Camera";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[7]
        {
            new InterfaceDefinition(27, "CameraS"),
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(16, "FileTransfer"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(51, "CameraDeveloper")
        };
    }

    /// <summary>
    /// Tilt, type 17, exposes only DeviceCommon, XnpInternal and its own Tilt interface (4),
    /// without Variables or CommonDiagnostics.
    /// </summary>
    [Device]
    internal class TiltDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 17;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "Tilt";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[3]
        {
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(4, "Tilt")
        };
    }

    /// <summary>
    /// Tracker, type 21, adds Tracker (5), TrackerTest (34) and CtcPcaTest (40) to the shared
    /// entries; no other device lists those three.
    /// </summary>
    [Device]
    internal class TrackerDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 21;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "Tracker";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[9]
        {
            new InterfaceDefinition(5, "Tracker"),
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(2, "DeviceCommon"),
            new InterfaceDefinition(25, "Variables"),
            new InterfaceDefinition(34, "TrackerTest"),
            new InterfaceDefinition(35, "GenericFirmwareUpdate"),
            new InterfaceDefinition(32, "CommonDiagnostics"),
            new InterfaceDefinition(40, "CtcPcaTest"),
            new InterfaceDefinition(42, "GenericDevice")
        };
    }

    /// <summary>
    /// Lists just XnpInternal and GenericFirmwareUpdate, with no DeviceCommon entry, unlike
    /// DeflectionLoader.
    /// </summary>
    [Device]
    internal class TrackerLoaderDevice : DeviceDefinition
    {
        public override InterfaceDefinition[] Interfaces
        {
            get
            {
                return this.InterfaceDefinitions;
            }
        }

        public override int DeviceType
        {
            get
            {
                return 22;
            }
        }

        public override string DeviceName
        {
            get
            {
                return "TrackerLoader";
            }
        }

        protected InterfaceDefinition[] InterfaceDefinitions = new InterfaceDefinition[2]
        {
            new InterfaceDefinition(1, "XnpInternal"),
            new InterfaceDefinition(35, "GenericFirmwareUpdate")
        };
    }

    /// <summary>
    /// Holds the set of device definitions the protocol exposes.
    /// </summary>
    internal class ProtocolDefinition : IProtocolDefinition
    {
        /// <summary>
        /// Holds one instance per class above, in alphabetical order of class name rather than
        /// DeviceType order. The size 13 must match the entries, and the static initializer builds
        /// them once for all users.
        /// </summary>
        private static DeviceDefinition[] devices = new DeviceDefinition[13]
        {
            new CcbCameraDevice(), new CoordTransformDevice(), new DeflectionDevice(), new DeflectionLoaderDevice(), new DiagnosticManagerDevice(), new EdmDevice(), new ImDebugDevice(), new InstrumentManagerDevice(), new PcsDevice(), new PlummetCameraDevice(),
            new TiltDevice(), new TrackerDevice(), new TrackerLoaderDevice()
        };

        /// <summary>
        /// Returns the shared array itself, so an element replaced by any caller is seen by every
        /// other caller, including through ProtocolDevices.
        /// </summary>
        public static DeviceDefinition[] Devices
        {
            get
            {
                return ProtocolDefinition.devices;
            }
        }

        /// <summary>
        /// Instance route to the same array; a subclass may override it, while Devices stays tied
        /// to this class's static array.
        /// </summary>
        public virtual DeviceDefinition[] ProtocolDevices
        {
            get
            {
                return ProtocolDefinition.devices;
            }
        }
    }
}
