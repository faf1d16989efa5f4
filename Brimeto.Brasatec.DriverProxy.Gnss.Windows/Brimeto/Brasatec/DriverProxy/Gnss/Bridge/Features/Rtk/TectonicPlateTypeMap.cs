/*
 * Declares a two-way lookup between the driver's TectonicPlate enum and the proxy layer's
 * TectonicPlateProxy enum, so tectonic plate values can be translated in either direction as they
 * pass between the public interface and the proxy. Each plate is paired with the proxy member of
 * the same name after the TectonicPlate_ prefix. Unknown is included, so an unknown plate reported
 * by either side also has a counterpart.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Bridge.Features.Rtk
{
    /// <summary>
    /// The generic arguments name the class itself, the key type and the value type. As with
    /// SensitivityModeMap in the radio configuration code, keys are reached through MapValueToKey
    /// and values through MapKeyToValue on the static Map member.
    /// </summary>
    public class TectonicPlateTypeMap : MappingTable<TectonicPlateTypeMap, TectonicPlate, TectonicPlateProxy>
    {
        /// <summary>
        /// Fill is the override that supplies MappingTable's entries, and each Add call registers
        /// one key and value pair. A plate left out here has no translation in either direction, so
        /// any member added to either enum needs a matching line here.
        /// </summary>
        protected override void Fill()
        {
            // Entries are listed alphabetically by plate name, which makes it easy to check the
            // list against both enums when one of them changes.
            Add(TectonicPlate.AegeanSea, TectonicPlateProxy.TectonicPlate_AegeanSea);
            Add(TectonicPlate.Altiplano, TectonicPlateProxy.TectonicPlate_Altiplano);
            Add(TectonicPlate.Amur, TectonicPlateProxy.TectonicPlate_Amur);
            Add(TectonicPlate.Anatolia, TectonicPlateProxy.TectonicPlate_Anatolia);
            Add(TectonicPlate.Antarctica, TectonicPlateProxy.TectonicPlate_Antarctica);
            Add(TectonicPlate.Arabia, TectonicPlateProxy.TectonicPlate_Arabia);
            Add(TectonicPlate.Australia, TectonicPlateProxy.TectonicPlate_Australia);
            Add(TectonicPlate.BalmoralReef, TectonicPlateProxy.TectonicPlate_BalmoralReef);
            Add(TectonicPlate.BandaSea, TectonicPlateProxy.TectonicPlate_BandaSea);
            Add(TectonicPlate.BirdsHead, TectonicPlateProxy.TectonicPlate_BirdsHead);
            Add(TectonicPlate.Burma, TectonicPlateProxy.TectonicPlate_Burma);
            Add(TectonicPlate.Capricorn, TectonicPlateProxy.TectonicPlate_Capricorn);
            Add(TectonicPlate.Caribbean, TectonicPlateProxy.TectonicPlate_Caribbean);
            Add(TectonicPlate.Caroline, TectonicPlateProxy.TectonicPlate_Caroline);
            Add(TectonicPlate.Cocos, TectonicPlateProxy.TectonicPlate_Cocos);
            Add(TectonicPlate.ConwayReef, TectonicPlateProxy.TectonicPlate_ConwayReef);
            Add(TectonicPlate.Easter, TectonicPlateProxy.TectonicPlate_Easter);
            Add(TectonicPlate.Eurasia, TectonicPlateProxy.TectonicPlate_Eurasia);
            Add(TectonicPlate.Futuna, TectonicPlateProxy.TectonicPlate_Futuna);
            Add(TectonicPlate.Galapagos, TectonicPlateProxy.TectonicPlate_Galapagos);
            Add(TectonicPlate.India, TectonicPlateProxy.TectonicPlate_India);
            Add(TectonicPlate.JuanDeFuca, TectonicPlateProxy.TectonicPlate_JuanDeFuca);
            Add(TectonicPlate.JuanFernandez, TectonicPlateProxy.TectonicPlate_JuanFernandez);
            Add(TectonicPlate.Kermadec, TectonicPlateProxy.TectonicPlate_Kermadec);
            Add(TectonicPlate.Lwandle, TectonicPlateProxy.TectonicPlate_Lwandle);
            Add(TectonicPlate.Macquarie, TectonicPlateProxy.TectonicPlate_Macquarie);
            Add(TectonicPlate.Manus, TectonicPlateProxy.TectonicPlate_Manus);
            Add(TectonicPlate.Maoke, TectonicPlateProxy.TectonicPlate_Maoke);
            Add(TectonicPlate.Mariana, TectonicPlateProxy.TectonicPlate_Mariana);
            Add(TectonicPlate.MoluccaSea, TectonicPlateProxy.TectonicPlate_MoluccaSea);
            Add(TectonicPlate.Nazca, TectonicPlateProxy.TectonicPlate_Nazca);
            Add(TectonicPlate.NewHebrides, TectonicPlateProxy.TectonicPlate_NewHebrides);
            Add(TectonicPlate.Niuafoou, TectonicPlateProxy.TectonicPlate_Niuafoou);
            Add(TectonicPlate.NorthAmerica, TectonicPlateProxy.TectonicPlate_NorthAmerica);
            Add(TectonicPlate.NorthAndes, TectonicPlateProxy.TectonicPlate_NorthAndes);
            Add(TectonicPlate.NorthBismarck, TectonicPlateProxy.TectonicPlate_NorthBismarck);
            Add(TectonicPlate.Nubian, TectonicPlateProxy.TectonicPlate_Nubian);
            Add(TectonicPlate.Okhotsk, TectonicPlateProxy.TectonicPlate_Okhotsk);
            Add(TectonicPlate.Okinawa, TectonicPlateProxy.TectonicPlate_Okinawa);
            Add(TectonicPlate.Pacific, TectonicPlateProxy.TectonicPlate_Pacific);
            Add(TectonicPlate.Panama, TectonicPlateProxy.TectonicPlate_Panama);
            Add(TectonicPlate.PhilippineSea, TectonicPlateProxy.TectonicPlate_PhilippineSea);
            Add(TectonicPlate.Rivera, TectonicPlateProxy.TectonicPlate_Rivera);
            Add(TectonicPlate.Sandwich, TectonicPlateProxy.TectonicPlate_Sandwich);
            Add(TectonicPlate.Scotia, TectonicPlateProxy.TectonicPlate_Scotia);
            Add(TectonicPlate.Shetland, TectonicPlateProxy.TectonicPlate_Shetland);
            Add(TectonicPlate.SolomonSea, TectonicPlateProxy.TectonicPlate_SolomonSea);
            Add(TectonicPlate.Somalia, TectonicPlateProxy.TectonicPlate_Somalia);
            Add(TectonicPlate.SouthAmerica, TectonicPlateProxy.TectonicPlate_SouthAmerica);
            Add(TectonicPlate.SouthBismarck, TectonicPlateProxy.TectonicPlate_SouthBismarck);
            Add(TectonicPlate.Sunda, TectonicPlateProxy.TectonicPlate_Sunda);
            Add(TectonicPlate.Sur, TectonicPlateProxy.TectonicPlate_Sur);
            Add(TectonicPlate.Timor, TectonicPlateProxy.TectonicPlate_Timor);
            Add(TectonicPlate.Tonga, TectonicPlateProxy.TectonicPlate_Tonga);
            // Unknown sits in its alphabetical place rather than first. It maps to
            // TectonicPlate_Unknown, so a proxy value of unknown converts back to
            // TectonicPlate.Unknown instead of lacking an entry.
            Add(TectonicPlate.Unknown, TectonicPlateProxy.TectonicPlate_Unknown);
            Add(TectonicPlate.Woodlark, TectonicPlateProxy.TectonicPlate_Woodlark);
            // This last entry completes 57 pairs. No key or value appears twice, which a two-way
            // lookup needs so that MapValueToKey yields a single plate for each proxy value.
            Add(TectonicPlate.Yangtze, TectonicPlateProxy.TectonicPlate_Yangtze);
        }
    }
}
