/*
 * Describes device event 13, named PanoramaUpdate, which is marked obsolete. It holds an image
 * number, an image count, an image file name and a FileArea, and exposes each of them through a
 * plain property. Apart from these fields, it only overrides the identity members: event id 13,
 * name "PanoramaUpdate", external status and interface id 14. Any reading or writing of its
 * payload is left to its base event type.
 */
#region IMPORTS
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using Brimeto.Core.FileTransfer;
using System.ComponentModel;
#endregion

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='PanoramaUpdate'/> id 13, external event.
    /// </summary>
    [Obsolete]
    [DeviceEvent()]
    internal class PanoramaUpdateEvent2 : DeviceEventFromServer<PanoramaUpdateEvent2>
    {
        #region Fields

        private TU32 imageNumber;

        private TU32 imageCount;

        private TStringA imageFileName;

        private FileArea fileArea;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte PanoramaUpdateEventId = 13;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public PanoramaUpdateEvent2()
        {
            imageNumber = new TU32();
            imageCount = new TU32();
            imageFileName = new TStringA();
            // Unlike the other three fields, which are created with new, this takes the type's
            // default value: null for a reference type, all-zero for a value type.
            fileArea = default(FileArea);
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public PanoramaUpdateEvent2(TU32 imageNumber, TU32 imageCount, TStringA imageFileName, FileArea fileArea)
        {
            // The arguments are stored as given, so callers and this event refer to the same
            // objects when those are reference types.
            this.imageNumber = imageNumber;
            this.imageCount = imageCount;
            this.imageFileName = imageFileName;
            this.fileArea = fileArea;
        }
        #endregion

#region Properties
        public TU32 ImageNumber
        {
            get { return imageNumber; }
            set { imageNumber = value; }
        }

        public TU32 ImageCount
        {
            get { return imageCount; }
            set { imageCount = value; }
        }

        public TStringA ImageFileName
        {
            get { return imageFileName; }
            set { imageFileName = value; }
        }

        public FileArea FileArea
        {
            get { return fileArea; }
            set { fileArea = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            // Returns the constant, so the id reported to the base type and the public
            // PanoramaUpdateEventId cannot drift apart.
            get { return PanoramaUpdateEventId; }
        }

        /// <summary>
        /// Specifies if event is internal only.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            // Always false, which matches the DefaultValue attribute and makes the event external.
            get { return false; }
        }

        /// <summary>
        /// server event name.
        /// </summary>
        public override string Func_Name
        {
            get { return "PanoramaUpdate"; }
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
