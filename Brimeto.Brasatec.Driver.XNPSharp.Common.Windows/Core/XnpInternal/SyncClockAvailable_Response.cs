using System;
using System.IO;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using Brimeto.Types;
using System.Linq;

namespace Brimeto.Core.XnpInternal
{
   /// <summary>
   /// Sends a Dummy Clock Sync response.
   /// </summary>
   [Response]
   class SyncClockAvailable_Response : Brimeto.Types.Devices.DeviceResponse<SyncClockAvailable_Response>
   {
      /// <summary>
      /// This must stay equal to the value returned by Func_Id. The constant and the property are
      /// two separate copies of the same function id, 110.
      /// </summary>
      public const byte Id = 110;


      public SyncClockAvailable_Response()
      {
      }

     #region Properties
     [DefaultValue(false)]
     public override bool IsInternal { get { return false; } }

     public override byte Func_Id
     {
        get { return (byte)110; }
     }

     public override string Func_Name
     {
        get { return "SyncClockAvailable"; }
     }

     public override byte Func_InterfaceId
     {
        get { return (byte)1; }
     }

     public override TU16 DefaultTimeOut
     {
        get { return (ushort)3; }
     }

     #endregion Properties


      /// <summary>
      /// Write the message to a stream
      /// </summary>
      /// <param name="writer"> The stream to write to </param>
      public override void ToBinaryStream(BinaryWriter writer)
      {
      }


      /// <summary>
      /// Parse the message from a stream
      /// </summary>
      /// <param name="reader"> The stream to parse from</param>
      /// <param name="count"> Counting the number of read bytes </param>
      public override void ParseBinaryStream(BinaryReader reader, int count)
      {
         try
         {         
            // Nothing is read from the reader, because this reply carries no payload. Once the
            // frame has been matched by id, parsing succeeds at once, and count is not consulted.
            Parsed = ParsedStatus.Complete;
         }
         catch (System.Exception)
         {
            // Parsed is set to Failed before the rethrow. A caller that catches the exception
            // higher up can then still tell from the message itself that it was not read.
            Parsed = ParsedStatus.Failed;
            throw;
         }
      }
   }
}
