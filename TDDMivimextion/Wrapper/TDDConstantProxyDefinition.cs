/*
 * Declares counterparts of the public enums with prefixed member names. The proxies cast plate and
 * error values to int before native calls and cast native ints back to these types. Epoch and
 * plate numbers match their public counterparts name for name, but error numbers do not.
 */
namespace TDDMivimextion.Wrapper {

/// <summary>
/// Numbers 0 to 2 match RefrenceFrameEpoch name for name, so a cast between the two keeps the
/// meaning.
/// </summary>
public enum RefrenceFrameEpochProxy {
  RFE_Reference = 0,
  RFE_Current,
  RFE_UserInput
}

/// <summary>
/// Every number from 0 to 56 pairs with the same plate name in TectonicPlate, so unlike the error
/// enums a cast between them is sound. 0 is the unknown plate.
/// </summary>
public enum TDDTTectonicPlateProxy {
  TectonicPlate_Unknown = 0,
  TectonicPlate_AegeanSea = 1,
  TectonicPlate_Altiplano = 2,
  TectonicPlate_Amur = 3,
  TectonicPlate_Anatolia = 4,
  TectonicPlate_Antarctica = 5,
  TectonicPlate_Arabia = 6,
  TectonicPlate_Australia = 7,
  TectonicPlate_BalmoralReef = 8,
  TectonicPlate_BandaSea = 9,
  TectonicPlate_BirdsHead = 10,
  TectonicPlate_Burma = 11,
  TectonicPlate_Capricorn = 12,
  TectonicPlate_Caribbean = 13,
  TectonicPlate_Caroline = 14,
  TectonicPlate_Cocos = 15,
  TectonicPlate_ConwayReef = 16,
  TectonicPlate_Easter = 17,
  TectonicPlate_Eurasia = 18,
  TectonicPlate_Futuna = 19,
  TectonicPlate_Galapagos = 20,
  TectonicPlate_India = 21,
  TectonicPlate_JuanDeFuca = 22,
  TectonicPlate_JuanFernandez = 23,
  TectonicPlate_Kermadec = 24,
  TectonicPlate_Lwandle = 25,
  TectonicPlate_Macquarie = 26,
  TectonicPlate_Manus = 27,
  TectonicPlate_Maoke = 28,
  TectonicPlate_Mariana = 29,
  TectonicPlate_MoluccaSea = 30,
  TectonicPlate_Nazca = 31,
  TectonicPlate_NewHebrides = 32,
  TectonicPlate_Niuafoou = 33,
  TectonicPlate_NorthAmerica = 34,
  TectonicPlate_NorthAndes = 35,
  TectonicPlate_NorthBismarck = 36,
  TectonicPlate_Nubian = 37,
  TectonicPlate_Okhotsk = 38,
  TectonicPlate_Okinawa = 39,
  TectonicPlate_Pacific = 40,
  TectonicPlate_Panama = 41,
  TectonicPlate_PhilippineSea = 42,
  TectonicPlate_Rivera = 43,
  TectonicPlate_Sandwich = 44,
  TectonicPlate_Scotia = 45,
  TectonicPlate_Shetland = 46,
  TectonicPlate_SolomonSea = 47,
  TectonicPlate_Somalia = 48,
  TectonicPlate_SouthAmerica = 49,
  TectonicPlate_SouthBismarck = 50,
  TectonicPlate_Sunda = 51,
  TectonicPlate_Sur = 52,
  TectonicPlate_Timor = 53,
  TectonicPlate_Tonga = 54,
  TectonicPlate_Woodlark = 55,
  TectonicPlate_Yangtze = 56
}

/// <summary>
/// These are the numbers the native side stores in Error. The order differs from
/// TDDMivimextionError: CreateTransformer is 4 here and 0 there.
/// </summary>
public enum TDDMivimextionErrorProxy {
  /// <summary>
  /// Success is 0, so default(TDDMivimextionErrorProxy) and a zero read from native code both mean
  /// Success.
  /// </summary>
  TDDMivimextionError_Success = 0,
  TDDMivimextionError_UnknownSourceframe = 1,
  TDDMivimextionError_UnknownTargetframe = 2,
  TDDMivimextionError_TDTD = 3,
  TDDMivimextionError_CreateTransformer = 4,
  TDDMivimextionError_TransformError = 5,
  TDDMivimextionError_Empty = 6
}

}
