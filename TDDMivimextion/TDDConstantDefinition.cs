namespace TDDMivimextion {

/// <summary>
/// Same order as RefrenceFrameEpochProxy, so the values 0 to 2 match member for member.
/// </summary>
public enum RefrenceFrameEpoch {
  Reference = 0,
  Current,
  UserInput
}

/// <summary>
/// Numbering is implicit and starts at 0 with CreateTransformer, so Success is 1 here but 0 in
/// TDDMivimextionErrorProxy. Convert between the two by name, not by cast.
/// </summary>
public enum TDDMivimextionError {
  CreateTransformer,
  Success,
  TDTD,
  TransformError,
  UnknownSourceframe,
  UnknownTargetframe,
  Empty
}

/// <summary>
/// Numbers match TDDTTectonicPlateProxy for 0 to 56, so an integer cast maps each plate to its
/// namesake.
/// </summary>
public enum TectonicPlate {
  Unknown = 0,
  AegeanSea = 1,
  Altiplano = 2,
  Amur = 3,
  Anatolia = 4,
  Antarctica = 5,
  Arabia = 6,
  Australia = 7,
  BalmoralReef = 8,
  BandaSea = 9,
  BirdsHead = 10,
  Burma = 11,
  Capricorn = 12,
  Caribbean = 13,
  Caroline = 14,
  Cocos = 15,
  ConwayReef = 16,
  Easter = 17,
  Eurasia = 18,
  Futuna = 19,
  Galapagos = 20,
  India = 21,
  JuanDeFuca = 22,
  JuanFernandez = 23,
  Kermadec = 24,
  Lwandle = 25,
  Macquarie = 26,
  Manus = 27,
  Maoke = 28,
  Mariana = 29,
  MoluccaSea = 30,
  Nazca = 31,
  NewHebrides = 32,
  Niuafoou = 33,
  NorthAmerica = 34,
  NorthAndes = 35,
  NorthBismarck = 36,
  Nubian = 37,
  Okhotsk = 38,
  Okinawa = 39,
  Pacific = 40,
  Panama = 41,
  PhilippineSea = 42,
  Rivera = 43,
  Sandwich = 44,
  Scotia = 45,
  Shetland = 46,
  SolomonSea = 47,
  Somalia = 48,
  SouthAmerica = 49,
  SouthBismarck = 50,
  Sunda = 51,
  Sur = 52,
  Timor = 53,
  Tonga = 54,
  Woodlark = 55,
  Yangtze = 56
}

}
