using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='SearchComplete'/> id 15, external event.
    /// </summary>
    [DeviceEvent()]
    internal class SearchCompleteEvent : DeviceEventFromServer<SearchCompleteEvent>
    {
        #region Fields

        private SearchResult result;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte SearchCompleteEventId = 15;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public SearchCompleteEvent()
        {
            // default(SearchResult) is the zero value of the enum and stands until a result is
            // parsed or assigned.
            result = default(SearchResult);
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public SearchCompleteEvent(SearchResult result)
        {
            this.result = result;
        }
        #endregion

#region Properties
        public SearchResult Result
        {
            get { return result; }
            set { result = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return SearchCompleteEventId; }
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
            get { return "SearchComplete"; }
        }

        /// <summary>
        /// Server Event Interface Id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        /// <summary>
        /// Serializes the event to binary stream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The result is written through the enum helper so that ReadEnum in
                // ParseBinaryStream can read it back with the same encoding.
                CalrivoSerializeRoot.WriteEnum<SearchResult>(result, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The count argument is not used; the size read is whatever ReadEnum consumes, and
                // the cast gives back the typed enum.
                result =
                    (SearchResult)
                    CalrivoSerializeRoot.ReadEnum<SearchResult>(reader);

                // Ok is set only after the result was read without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marked Error first and then rethrown, so callers see both the failed status and
                // the original exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
