using System;
using System.Runtime.CompilerServices;
using Brimeto.Xnp;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.Xml.Serialization;

namespace Brimeto.Core.CommonTypes
{
		#region AUto-Gen Class TraceHeader

        [Data]
		internal class TraceHeader : global::Brimeto.Types.Devices.DeviceValueType
		{
			#region Members
			
        private global::Brimeto.Types.TU32 ca;
        private global::Brimeto.Core.CommonTypes.TSyncTime hd;
        private global::Brimeto.Types.TU16 he;
        private global::Brimeto.Types.TU16 fs;
        private global::Brimeto.Types.TU16 hf;
        private global::Brimeto.Types.TU16 hg;
        private global::Brimeto.Types.TU8 bz;
        private global::Brimeto.Types.TBool hh;
        private global::Brimeto.Types.TU16 hi;
        private global::Brimeto.Types.TU32 hj;

		/// <summary>
		/// Type Id for this type. It is sent by the device as part of the header of the data. This 
		/// is used by the host to interpret the data.
		/// </summary>
		public const global::System.UInt16 TypeId = 1040;
				
			#endregion Members
			
			#region Construction
			
			/// <summary>
			/// Define a constructor that just does the default wiring
			/// of the data types to the encapsulated class members
			/// </summary>
			public TraceHeader()
			{
				
    #pragma warning disable 1692, 1591
   		// Every field gets its own instance, so two default-constructed headers compare equal
   		// through Equals.
   		ca = new global::Brimeto.Types.TU32 ();
   		hd = new global::Brimeto.Core.CommonTypes.TSyncTime ();
   		he = new global::Brimeto.Types.TU16 ();
   		fs = new global::Brimeto.Types.TU16 ();
   		hf = new global::Brimeto.Types.TU16 ();
   		hg = new global::Brimeto.Types.TU16 ();
   		bz = new global::Brimeto.Types.TU8 ();
   		hh = new global::Brimeto.Types.TBool ();
   		hi = new global::Brimeto.Types.TU16 ();
   		hj = new global::Brimeto.Types.TU32 ();
    #pragma warning restore 1692, 1591
				
			}
			
			/// <summary>
			/// Another constructor, that sets all the defintion properties (Non-Transport)
			/// </summary>
			public TraceHeader 
				(
  			global::Brimeto.Types.TU32 deviceSerial , 
   			global::Brimeto.Core.CommonTypes.TSyncTime timestamp , 
   			global::Brimeto.Types.TU16 dataTypeId , 
   			global::Brimeto.Types.TU16 traceChannel , 
   			global::Brimeto.Types.TU16 traceCode , 
   			global::Brimeto.Types.TU16 presentation , 
   			global::Brimeto.Types.TU8 deviceType , 
   			global::Brimeto.Types.TBool isArray , 
   			global::Brimeto.Types.TU16 reserved1 , 
   			global::Brimeto.Types.TU32 reserved2 			)
			{
        // The passed instances are stored as they are, with no copy or null check, so a null
        // argument leaves a null field. Equals and ParseBinaryStream then see that null.
        ca = deviceSerial;
        hd = timestamp;
        he = dataTypeId;
        fs = traceChannel;
        hf = traceCode;
        hg = presentation;
        bz = deviceType;
        hh = isArray;
        hi = reserved1;
        hj = reserved2;
			}
			#endregion Construction
			
			#region Properties
			
  public TU32 DeviceSerial { get { return ca; } set { ca = value; } }
    
  public TSyncTime Timestamp { get { return hd; } set { hd = value; } }
    
  public TU16 DataTypeId { get { return he; } set { he = value; } }
    
  public TU16 TraceChannel { get { return fs; } set { fs = value; } }
    
  public TU16 TraceCode { get { return hf; } set { hf = value; } }
    
  public TU16 Presentation { get { return hg; } set { hg = value; } }
    
  public TU8 DeviceType { get { return bz; } set { bz = value; } }
    
  public TBool IsArray { get { return hh; } set { hh = value; } }
    
  public TU16 Reserved1 { get { return hi; } set { hi = value; } }
    
  public TU32 Reserved2 { get { return hj; } set { hj = value; } }
    
			/// <summary>
			/// Define a property that can return the type id. 
			/// </summary>
			/// <value>The type id.</value>
			public override global::System.UInt16 Type_Id
			{
				get
				{
					// This must match the TypeId constant. The host uses this id to recognise
					// incoming data as a TraceHeader.
					return 1040;
				}
			}
			
			#endregion Properties
			
			#region Overriden Methods
			
			//define the Hashcode property
      public override int GetHashCode()
      {
				// Every instance hashes to 0. This stays consistent with Equals while the fields
				// are mutable, but every instance shares one hash bucket in a hash table.
				return 0;
      }
			
			/// <summary>
			/// Define a method to aid in the comparison of two types.
			/// This provides the classes ability to compare itself to 
			/// another object.
			/// </summary>
			/// <param name="obj">a type of object</param>
			public override bool Equals(object obj)
  		{
				
				//wrap in a not null kind of thing
				if(obj != null)
				{	
			    //make sure the objects types are the same.
			    if(obj.GetType() == typeof(TraceHeader))
			    {
						//cast a copy 
						TraceHeader testObj = (TraceHeader) obj;
						
						//start an equality comparison expression
						bool isEqual = true;						
						
					
						// PROPERTY DeviceSerial
						isEqual &= this.ca.Equals(testObj.ca);
					
						// PROPERTY Timestamp
						isEqual &= this.hd.Equals(testObj.hd);
					
						// PROPERTY DataTypeId
						isEqual &= this.he.Equals(testObj.he);
					
						// PROPERTY TraceChannel
						isEqual &= this.fs.Equals(testObj.fs);
					
						// PROPERTY TraceCode
						isEqual &= this.hf.Equals(testObj.hf);
					
						// PROPERTY Presentation
						isEqual &= this.hg.Equals(testObj.hg);
					
						// PROPERTY DeviceType
						isEqual &= this.bz.Equals(testObj.bz);
					
						// PROPERTY IsArray
						isEqual &= this.hh.Equals(testObj.hh);
					
						// PROPERTY Reserved1
						isEqual &= this.hi.Equals(testObj.hi);
					
						// PROPERTY Reserved2
						isEqual &= this.hj.Equals(testObj.hj);
					
						// The result is true only when all ten fields are equal. Every field is
						// compared even after a mismatch is found.
						return isEqual;
		      }
					
					// This is reached only when obj is a different runtime type, including
					// subclasses. The fields are not compared there, and the result comes from the
					// base class.
					return base.Equals(obj);
				}
				
				return false;
				
  		}
			
			#endregion Overriden Methods
			
			#region Operator Overloads
			/// <summary>
			/// Null handling: two nulls are equal, a null left side with a non-null right side is
			/// unequal, and a non-null left side defers to Equals, which returns false for null.
			/// </summary>
			public static bool operator== (TraceHeader a , TraceHeader b)
			{
				//two null instances are equal
				if((object) a == null && (object) b == null)
				{
					return true;
				}
				
				//make sure the first instance is not null
				if((object) a != null)
				{ 
					//return true only if every property is equal.
					return a.Equals(b);
				}
				
				return false;
			}
			public static bool operator!= (TraceHeader a , TraceHeader b)
			{
				return !(a == b);
			}
			#endregion Operator Overloads
			
			/// <summary>
		  /// serialize parse function. 
		  /// </summary>
		  /// <param name="reader"> a binaryreader, with the current read position set to the memory needed to serialize the object</param>
		  /// <param name="count"> the number of bytes to read </param>
   		public override void ParseBinaryStream (System.IO.BinaryReader reader, int count)
   		{
				//just let everything (basically) go default
        try
        {          
            //set the parse status to complete.
            this.Parsed = ParsedStatus.Complete;

            		// Fields are read in this exact order, so the byte layout is fixed by the
            		// sequence of these calls. Moving, adding or removing a line shifts every
            		// later field and misreads the rest of the record.
            		global::Brimeto.Types.Globals.UnPack(reader, out this.ca);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hd);
		global::Brimeto.Types.Globals.UnPack(reader, out this.he);
		global::Brimeto.Types.Globals.UnPack(reader, out this.fs);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hf);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hg);
		global::Brimeto.Types.Globals.UnPack(reader, out this.bz);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hh);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hi);
		// Reserved fields must still be read so that the stream position advances past this
		// record.
		global::Brimeto.Types.Globals.UnPack(reader, out this.hj);
          
        }
        catch (Exception)
        {
            this.Parsed = ParsedStatus.Failed;
           
            // The exception is rethrown after Parsed is marked Failed. Fields unpacked before the
            // failure keep their new values, and the later ones keep their previous values.
            throw;
        }
   		}
		}
		#endregion AUto-Gen Class TraceHeader
	
	
		#region AUto-Gen Class Capability

        [Data]
		internal class Capability : global::Brimeto.Types.Devices.DeviceValueType
		{
			#region Members
			
        private global::Brimeto.Core.CommonTypes.CapabilityType i;
        private global::Brimeto.Types.TU16 bb;
        private global::Brimeto.Types.TBool hk;
        private global::Brimeto.Types.TBool hl;
        private global::Brimeto.Types.TBool hm;
        private global::Brimeto.Types.TStringA af;
        private global::Brimeto.Types.TStringA gg;
        private global::Brimeto.Types.TStringA gf;
        private global::Brimeto.Types.TArray<global::Brimeto.Types.TU16> hn;

		/// <summary>
		/// Type Id for this type. It is sent by the device as part of the header of the data. This 
		/// is used by the host to interpret the data.
		/// </summary>
		public const global::System.UInt16 TypeId = 52;
				
			#endregion Members
			
			#region Construction
			
			/// <summary>
			/// Define a constructor that just does the default wiring
			/// of the data types to the encapsulated class members
			/// </summary>
			public Capability()
			{
				
    #pragma warning disable 1692, 1591
   		// Type starts at CapabilityType.None. Every other field starts as a fresh empty instance,
   		// so Equals and serialization work on a default-constructed object.
   		i = global::Brimeto.Core.CommonTypes.CapabilityType.None;
   		bb = new global::Brimeto.Types.TU16 ();
   		hk = new global::Brimeto.Types.TBool ();
   		hl = new global::Brimeto.Types.TBool ();
   		hm = new global::Brimeto.Types.TBool ();
   		af = new global::Brimeto.Types.TStringA ();
   		gg = new global::Brimeto.Types.TStringA ();
   		gf = new global::Brimeto.Types.TStringA ();
   		hn = new global::Brimeto.Types.TArray<global::Brimeto.Types.TU16>();
    #pragma warning restore 1692, 1591
				
			}
			
			/// <summary>
			/// Another constructor, that sets all the defintion properties (Non-Transport)
			/// </summary>
			public Capability 
				(
  			global::Brimeto.Core.CommonTypes.CapabilityType type , 
   			global::Brimeto.Types.TU16 id , 
   			global::Brimeto.Types.TBool errorDetected , 
   			global::Brimeto.Types.TBool calibrated , 
   			global::Brimeto.Types.TBool userCalibrated , 
   			global::Brimeto.Types.TStringA name , 
   			global::Brimeto.Types.TStringA revision , 
   			global::Brimeto.Types.TStringA serial , 
   			global::Brimeto.Types.TArray<global::Brimeto.Types.TU16> dependencies 			)
			{
        // The passed instances are stored as they are, with no copy or null check, so a null
        // argument leaves a null field. Equals, ToBinaryStream and ParseBinaryStream then see that
        // null.
        i = type;
        bb = id;
        hk = errorDetected;
        hl = calibrated;
        hm = userCalibrated;
        af = name;
        gg = revision;
        gf = serial;
        hn = dependencies;
			}
			#endregion Construction
			
			#region Properties
			
  public CapabilityType Type { get { return i; } set { i = value; } }
    
  public TU16 Id { get { return bb; } set { bb = value; } }
    
  public TBool ErrorDetected { get { return hk; } set { hk = value; } }
    
  public TBool Calibrated { get { return hl; } set { hl = value; } }
    
  public TBool UserCalibrated { get { return hm; } set { hm = value; } }
    
  public TStringA Name { get { return af; } set { af = value; } }
    
  public TStringA Revision { get { return gg; } set { gg = value; } }
    
  public TStringA Serial { get { return gf; } set { gf = value; } }
    
  /// <summary>
  /// The dependency list is exposed as a plain array through explicit conversions in both
  /// directions. Whether the getter returns the stored data or a copy depends on the TArray
  /// conversion.
  /// </summary>
  public TU16[] Dependencies { get { return (TU16[])hn; } set { hn = (TArray<TU16>)value; } }
    
			/// <summary>
			/// Define a property that can return the type id. 
			/// </summary>
			/// <value>The type id.</value>
			public override global::System.UInt16 Type_Id
			{
				get
				{
					// This must match the TypeId constant. The host uses this id to recognise
					// incoming data as a Capability.
					return 52;
				}
			}
			
			#endregion Properties
			
			#region Overriden Methods
			
			//define the Hashcode property
      public override int GetHashCode()
      {
				// Every instance hashes to 0. This stays consistent with Equals while the fields
				// are mutable, but every instance shares one hash bucket in a hash table.
				return 0;
      }
			
			/// <summary>
			/// Define a method to aid in the comparison of two types.
			/// This provides the classes ability to compare itself to 
			/// another object.
			/// </summary>
			/// <param name="obj">a type of object</param>
			public override bool Equals(object obj)
  		{
				
				//wrap in a not null kind of thing
				if(obj != null)
				{	
			    //make sure the objects types are the same.
			    if(obj.GetType() == typeof(Capability))
			    {
						//cast a copy 
						Capability testObj = (Capability) obj;
						
						//start an equality comparison expression
						bool isEqual = true;						
						
					
						// PROPERTY Type
						isEqual &= this.i.Equals(testObj.i);
					
						// PROPERTY Id
						isEqual &= this.bb.Equals(testObj.bb);
					
						// PROPERTY ErrorDetected
						isEqual &= this.hk.Equals(testObj.hk);
					
						// PROPERTY Calibrated
						isEqual &= this.hl.Equals(testObj.hl);
					
						// PROPERTY UserCalibrated
						isEqual &= this.hm.Equals(testObj.hm);
					
						// PROPERTY Name
						isEqual &= this.af.Equals(testObj.af);
					
						// PROPERTY Revision
						isEqual &= this.gg.Equals(testObj.gg);
					
						// PROPERTY Serial
						isEqual &= this.gf.Equals(testObj.gf);
					
						// PROPERTY Dependencies
						isEqual &= this.hn.Equals(testObj.hn);
					
						// The result is true only when all nine fields are equal. For
						// Dependencies, equality depends on how TArray defines Equals.
						return isEqual;
		      }
					
					// This is reached only when obj is a different runtime type, including
					// subclasses. The fields are not compared there, and the result comes from the
					// base class.
					return base.Equals(obj);
				}
				
				return false;
				
  		}
			
			#endregion Overriden Methods
			
			#region Operator Overloads
			/// <summary>
			/// Null handling: two nulls are equal, a null left side with a non-null right side is
			/// unequal, and a non-null left side defers to Equals, which returns false for null.
			/// </summary>
			public static bool operator== (Capability a , Capability b)
			{
				//two null instances are equal
				if((object) a == null && (object) b == null)
				{
					return true;
				}
				
				//make sure the first instance is not null
				if((object) a != null)
				{ 
					//return true only if every property is equal.
					return a.Equals(b);
				}
				
				return false;
			}
			public static bool operator!= (Capability a , Capability b)
			{
				return !(a == b);
			}
			#endregion Operator Overloads
			
			/// <summary>
		  /// serialize writer function.
		  /// </summary>
		  /// <param name="writer"> a binarywriter, to serialize to</param>
   		public override void ToBinaryStream (System.IO.BinaryWriter writer)
   		{
				//just let everything (basically) go default
        try
        {
            		// Write order is the wire layout: type, id, the three flags, name, revision,
            		// serial, then dependencies. ParseBinaryStream reads them back in this same
            		// order.
            		global::Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<global::Brimeto.Core.CommonTypes.CapabilityType>(this.i,writer);
		this.bb.ToBinaryStream(writer);
		this.hk.ToBinaryStream(writer);
		this.hl.ToBinaryStream(writer);
		this.hm.ToBinaryStream(writer);
		this.af.ToBinaryStream(writer);
		this.gg.ToBinaryStream(writer);
		this.gf.ToBinaryStream(writer);
		this.hn.ToBinaryStream(writer);
          
        }
        catch (Exception)
        {
            //just throw ir
            throw;
        }
   		}
			
			/// <summary>
		  /// serialize parse function. 
		  /// </summary>
		  /// <param name="reader"> a binaryreader, with the current read position set to the memory needed to serialize the object</param>
		  /// <param name="count"> the number of bytes to read </param>
   		public override void ParseBinaryStream (System.IO.BinaryReader reader, int count)
   		{
				//just let everything (basically) go default
        try
        {          
            //set the parse status to complete.
            this.Parsed = ParsedStatus.Complete;

            		// The enum is read first, then the remaining fields in the same order
            		// ToBinaryStream writes them. Keep the read order and the write order
            		// identical, or a written capability will not parse back into the same values.
            		this.i = (CapabilityType) global::Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<global::Brimeto.Core.CommonTypes.CapabilityType>(reader);
		global::Brimeto.Types.Globals.UnPack(reader, out this.bb);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hk);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hl);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hm);
		global::Brimeto.Types.Globals.UnPack(reader, out this.af);
		global::Brimeto.Types.Globals.UnPack(reader, out this.gg);
		global::Brimeto.Types.Globals.UnPack(reader, out this.gf);
		global::Brimeto.Types.Globals.UnPack(reader, out this.hn);
          
        }
        catch (Exception)
        {
            // Marking the record Failed before rethrowing lets callers that catch the exception
            // tell a partial parse from a complete one.
            this.Parsed = ParsedStatus.Failed;
           
            throw;
        }
   		}
		}
		#endregion AUto-Gen Class Capability

}
