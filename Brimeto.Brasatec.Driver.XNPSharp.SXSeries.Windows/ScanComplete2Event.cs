/*
 * Describes device event 16, named ScanComplete2. It holds a file count, a tilt-angle difference
 * stored as a TrunnionSightingValue, and a TiltAnglesStatus that goes with that difference. Each
 * value has a plain read-write property. The class otherwise only overrides the identity members
 * that the base event type uses to match it: id 16, name "ScanComplete2", external status and
 * interface id 14. No stream handling is defined in this class.
 */
#region IMPORTS
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;
#endregion

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='ScanComplete2'/> id 16, external event.
    /// </summary>
    [DeviceEvent()]
    internal class ScanComplete2Event : DeviceEventFromServer<ScanComplete2Event>
    {
        #region Fields

        private TU32 fileCount;

        private TrunnionSightingValue tiltAnglesDifference;

        private TiltAnglesStatus tiltAnglesDifferenceStatus;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte ScanComplete2EventId = 16;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public ScanComplete2Event()
        {
            fileCount = new TU32();
            tiltAnglesDifference = new TrunnionSightingValue();
            // Starts as Unknown, so the difference value is not reported with a real status until
            // one is assigned.
            tiltAnglesDifferenceStatus = TiltAnglesStatus.Unknown;
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public ScanComplete2Event(TU32 fileCount, TrunnionSightingValue tiltAnglesDifference, TiltAnglesStatus tiltAnglesDifferenceStatus)
        {
            // The inlined constructor stores each argument as given, with no check of any kind.
            this.fileCount = fileCount;
            this.tiltAnglesDifference = tiltAnglesDifference;
            this.tiltAnglesDifferenceStatus = tiltAnglesDifferenceStatus;
        }
        #endregion

#region Properties
        public TU32 FileCount
        {
            get { return fileCount; }
            set { fileCount = value; }
        }

        public TrunnionSightingValue TiltAnglesDifference
        {
            get { return tiltAnglesDifference; }
            set { tiltAnglesDifference = value; }
        }

        public TiltAnglesStatus TiltAnglesDifferenceStatus
        {
            get { return tiltAnglesDifferenceStatus; }
            set { tiltAnglesDifferenceStatus = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            // Returns the constant, so the id the base type sees and the public
            // ScanComplete2EventId always agree.
            get { return ScanComplete2EventId; }
        }

        /// <summary>
        /// Specifies if event is internal only.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// server event name.
        /// </summary>
        public override string Func_Name
        {
            // The name string is written out literally rather than derived from the class name,
            // which ends in Event.
            get { return "ScanComplete2"; }
        }

        /// <summary>
        /// Server Event Interface Id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 14; }
        }
    }
}
