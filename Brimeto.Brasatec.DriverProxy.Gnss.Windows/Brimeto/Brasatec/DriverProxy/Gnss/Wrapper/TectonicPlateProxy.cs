/*
 * Enumerates tectonic plates, with an Unknown member first and the named plates after it in
 * alphabetical order. No numbers are assigned explicitly, so each member's value is its position:
 * Unknown is 0, and TectonicPlate_Eurasia works out to 18.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    public enum TectonicPlateProxy
    {
        /// <summary>
        /// Being 0, Unknown is what a default-initialised value or a cast from zero produces.
        /// </summary>
        TectonicPlate_Unknown,
        TectonicPlate_AegeanSea,
        TectonicPlate_Altiplano,
        TectonicPlate_Amur,
        TectonicPlate_Anatolia,
        TectonicPlate_Antarctica,
        TectonicPlate_Arabia,
        TectonicPlate_Australia,
        TectonicPlate_BalmoralReef,
        TectonicPlate_BandaSea,
        TectonicPlate_BirdsHead,
        TectonicPlate_Burma,
        TectonicPlate_Capricorn,
        TectonicPlate_Caribbean,
        TectonicPlate_Caroline,
        TectonicPlate_Cocos,
        TectonicPlate_ConwayReef,
        TectonicPlate_Easter,
        TectonicPlate_Eurasia,
        TectonicPlate_Futuna,
        TectonicPlate_Galapagos,
        TectonicPlate_India,
        TectonicPlate_JuanDeFuca,
        TectonicPlate_JuanFernandez,
        TectonicPlate_Kermadec,
        TectonicPlate_Lwandle,
        TectonicPlate_Macquarie,
        TectonicPlate_Manus,
        TectonicPlate_Maoke,
        TectonicPlate_Mariana,
        TectonicPlate_MoluccaSea,
        TectonicPlate_Nazca,
        TectonicPlate_NewHebrides,
        TectonicPlate_Niuafoou,
        TectonicPlate_NorthAmerica,
        TectonicPlate_NorthAndes,
        TectonicPlate_NorthBismarck,
        TectonicPlate_Nubian,
        TectonicPlate_Okhotsk,
        TectonicPlate_Okinawa,
        TectonicPlate_Pacific,
        TectonicPlate_Panama,
        TectonicPlate_PhilippineSea,
        TectonicPlate_Rivera,
        TectonicPlate_Sandwich,
        TectonicPlate_Scotia,
        TectonicPlate_Shetland,
        TectonicPlate_SolomonSea,
        TectonicPlate_Somalia,
        TectonicPlate_SouthAmerica,
        TectonicPlate_SouthBismarck,
        TectonicPlate_Sunda,
        TectonicPlate_Sur,
        TectonicPlate_Timor,
        TectonicPlate_Tonga,
        TectonicPlate_Woodlark,
        /// <summary>
        /// Adding a plate after Yangtze keeps existing numbers. Inserting one in alphabetical order
        /// shifts every later member, for example moving NorthAmerica from 34 to 35.
        /// </summary>
        TectonicPlate_Yangtze,
    }
}
