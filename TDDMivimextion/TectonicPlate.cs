/*
 * Names the tectonic plates the native engine knows and pairs each one with its wrapper proxy
 * value. TectonicPlateMap is where the translation happens. CoordinateMivimextion maps a caller's
 * plate to the proxy in its constructor and in SetSourceAndTargetReferenceFrames. It maps proxy
 * values back in InitializeTimeDependentMivimextion, GetTectonicPlate and
 * GetTectonicPlateNeighbours. The enum and the table are kept in step by hand, member for member.
 */
using TDDMivimextion.Wrapper;

namespace TDDMivimextion
{
    /// <summary>
    /// Tectonic Plate Model
    /// </summary>
    public enum TectonicPlate
    {
        /// <summary>
        /// Members take implicit values from 0 in declaration order, so AegeanSea is 0. This makes
        /// default(TectonicPlate) AegeanSea rather than Unknown, and an unassigned plate field
        /// names a real plate.
        /// </summary>
        AegeanSea, 
        Altiplano, 
        Amur, 
        Anatolia, 
        Antarctica, 
        Arabia, 
        Australia, 
        BalmoralReef, 
        BandaSea, 
        BirdsHead, 
        Burma, 
        Capricorn, 
        Caribbean, 
        Caroline, 
        Cocos, 
        ConwayReef, 
        Easter, 
        Eurasia, 
        Futuna, 
        Galapagos, 
        India, 
        JuanDeFuca, 
        JuanFernandez, 
        Kermadec, 
        Lwandle, 
        Macquarie, 
        Manus, 
        Maoke, 
        Mariana, 
        MoluccaSea, 
        Nazca, 
        NewHebrides, 
        Niuafoou, 
        NorthAmerica, 
        NorthAndes, 
        NorthBismarck,
        Nubian, 
        Okhotsk, 
        Okinawa, 
        Pacific, 
        Panama, 
        PhilippineSea, 
        Rivera, 
        Sandwich, 
        Scotia, 
        Shetland, 
        SolomonSea, 
        Somalia, 
        SouthAmerica, 
        SouthBismarck, 
        Sunda, 
        Sur, 
        Timor, 
        Tonga, 
        /// <summary>
        /// Unknown is what callers pass to SetSourceAndTargetReferenceFrames when no plate should
        /// be used. In its alphabetical place it has the value 54, and inserting a plate before it
        /// shifts that number, which matters only to code that stores the integer.
        /// </summary>
        Unknown, 
        Woodlark, 
        Yangtze
    };

    /// <summary>
    /// Two-way table reached through the static Map member of MappingTable. MapKeyToValue turns a
    /// TectonicPlate into a TDDTTectonicPlateProxy, and MapValueToKey turns a proxy value returned
    /// by the engine back into the public enum.
    /// </summary>
    public class TectonicPlateMap : Util.MappingTable<TectonicPlateMap, TectonicPlate, TDDTTectonicPlateProxy>
    {
        /// <summary>
        /// Each of the 57 enum members is added once, paired with the proxy value of the same name.
        /// The pairing is explicit, so the enum's numeric values do not need to match the proxy's.
        /// A new plate needs both an enum member and an Add line here, or neither direction of the
        /// table has a pair for it.
        /// </summary>
        protected override void Fill()
        {
            // The pairs run in the same alphabetical order as the enum, so a missing or doubled
            // plate shows up when the two lists are read side by side.
            Add(TectonicPlate.AegeanSea, TDDTTectonicPlateProxy.TectonicPlate_AegeanSea);
            Add(TectonicPlate.Altiplano, TDDTTectonicPlateProxy.TectonicPlate_Altiplano);
            Add(TectonicPlate.Amur, TDDTTectonicPlateProxy.TectonicPlate_Amur);
            Add(TectonicPlate.Anatolia, TDDTTectonicPlateProxy.TectonicPlate_Anatolia);
            Add(TectonicPlate.Antarctica, TDDTTectonicPlateProxy.TectonicPlate_Antarctica);
            Add(TectonicPlate.Arabia, TDDTTectonicPlateProxy.TectonicPlate_Arabia);
            Add(TectonicPlate.Australia, TDDTTectonicPlateProxy.TectonicPlate_Australia);
            Add(TectonicPlate.BalmoralReef, TDDTTectonicPlateProxy.TectonicPlate_BalmoralReef);
            Add(TectonicPlate.BandaSea, TDDTTectonicPlateProxy.TectonicPlate_BandaSea);
            Add(TectonicPlate.BirdsHead, TDDTTectonicPlateProxy.TectonicPlate_BirdsHead);
            Add(TectonicPlate.Burma, TDDTTectonicPlateProxy.TectonicPlate_Burma);
            Add(TectonicPlate.Capricorn, TDDTTectonicPlateProxy.TectonicPlate_Capricorn);
            Add(TectonicPlate.Caribbean, TDDTTectonicPlateProxy.TectonicPlate_Caribbean);
            Add(TectonicPlate.Caroline, TDDTTectonicPlateProxy.TectonicPlate_Caroline);
            Add(TectonicPlate.Cocos, TDDTTectonicPlateProxy.TectonicPlate_Cocos);
            Add(TectonicPlate.ConwayReef, TDDTTectonicPlateProxy.TectonicPlate_ConwayReef);
            Add(TectonicPlate.Easter, TDDTTectonicPlateProxy.TectonicPlate_Easter);
            Add(TectonicPlate.Eurasia, TDDTTectonicPlateProxy.TectonicPlate_Eurasia);
            Add(TectonicPlate.Futuna, TDDTTectonicPlateProxy.TectonicPlate_Futuna);
            Add(TectonicPlate.Galapagos, TDDTTectonicPlateProxy.TectonicPlate_Galapagos);
            Add(TectonicPlate.India, TDDTTectonicPlateProxy.TectonicPlate_India);
            Add(TectonicPlate.JuanDeFuca, TDDTTectonicPlateProxy.TectonicPlate_JuanDeFuca);
            Add(TectonicPlate.JuanFernandez, TDDTTectonicPlateProxy.TectonicPlate_JuanFernandez);
            Add(TectonicPlate.Kermadec, TDDTTectonicPlateProxy.TectonicPlate_Kermadec);
            Add(TectonicPlate.Lwandle, TDDTTectonicPlateProxy.TectonicPlate_Lwandle);
            Add(TectonicPlate.Macquarie, TDDTTectonicPlateProxy.TectonicPlate_Macquarie);
            Add(TectonicPlate.Manus, TDDTTectonicPlateProxy.TectonicPlate_Manus);
            Add(TectonicPlate.Maoke, TDDTTectonicPlateProxy.TectonicPlate_Maoke);
            Add(TectonicPlate.Mariana, TDDTTectonicPlateProxy.TectonicPlate_Mariana);
            Add(TectonicPlate.MoluccaSea, TDDTTectonicPlateProxy.TectonicPlate_MoluccaSea);
            Add(TectonicPlate.Nazca, TDDTTectonicPlateProxy.TectonicPlate_Nazca);
            Add(TectonicPlate.NewHebrides, TDDTTectonicPlateProxy.TectonicPlate_NewHebrides);
            Add(TectonicPlate.Niuafoou, TDDTTectonicPlateProxy.TectonicPlate_Niuafoou);
            Add(TectonicPlate.NorthAmerica, TDDTTectonicPlateProxy.TectonicPlate_NorthAmerica);
            Add(TectonicPlate.NorthAndes, TDDTTectonicPlateProxy.TectonicPlate_NorthAndes);
            Add(TectonicPlate.NorthBismarck, TDDTTectonicPlateProxy.TectonicPlate_NorthBismarck);
            Add(TectonicPlate.Nubian, TDDTTectonicPlateProxy.TectonicPlate_Nubian);
            Add(TectonicPlate.Okhotsk, TDDTTectonicPlateProxy.TectonicPlate_Okhotsk);
            Add(TectonicPlate.Okinawa, TDDTTectonicPlateProxy.TectonicPlate_Okinawa);
            Add(TectonicPlate.Pacific, TDDTTectonicPlateProxy.TectonicPlate_Pacific);
            Add(TectonicPlate.Panama, TDDTTectonicPlateProxy.TectonicPlate_Panama);
            Add(TectonicPlate.PhilippineSea, TDDTTectonicPlateProxy.TectonicPlate_PhilippineSea);
            Add(TectonicPlate.Rivera, TDDTTectonicPlateProxy.TectonicPlate_Rivera);
            Add(TectonicPlate.Sandwich, TDDTTectonicPlateProxy.TectonicPlate_Sandwich);
            Add(TectonicPlate.Scotia, TDDTTectonicPlateProxy.TectonicPlate_Scotia);
            Add(TectonicPlate.Shetland, TDDTTectonicPlateProxy.TectonicPlate_Shetland);
            Add(TectonicPlate.SolomonSea, TDDTTectonicPlateProxy.TectonicPlate_SolomonSea);
            Add(TectonicPlate.Somalia, TDDTTectonicPlateProxy.TectonicPlate_Somalia);
            Add(TectonicPlate.SouthAmerica, TDDTTectonicPlateProxy.TectonicPlate_SouthAmerica);
            Add(TectonicPlate.SouthBismarck, TDDTTectonicPlateProxy.TectonicPlate_SouthBismarck);
            Add(TectonicPlate.Sunda, TDDTTectonicPlateProxy.TectonicPlate_Sunda);
            Add(TectonicPlate.Sur, TDDTTectonicPlateProxy.TectonicPlate_Sur);
            Add(TectonicPlate.Timor, TDDTTectonicPlateProxy.TectonicPlate_Timor);
            Add(TectonicPlate.Tonga, TDDTTectonicPlateProxy.TectonicPlate_Tonga);
            // Keeping Unknown in the table lets the no-plate choice reach the engine. It also lets
            // a TectonicPlate_Unknown answer come back as TectonicPlate.Unknown.
            Add(TectonicPlate.Unknown, TDDTTectonicPlateProxy.TectonicPlate_Unknown);
            Add(TectonicPlate.Woodlark, TDDTTectonicPlateProxy.TectonicPlate_Woodlark);
            Add(TectonicPlate.Yangtze, TDDTTectonicPlateProxy.TectonicPlate_Yangtze);
        }
    }
}
