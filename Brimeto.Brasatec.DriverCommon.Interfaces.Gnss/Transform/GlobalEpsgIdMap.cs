using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Transform
{
    /// <summary>
    /// Reads all the known translations from datum name to their epsg id. The class implements a singletone which
    /// is filled only once when called the first time.
    /// </summary>
    public class GlobalEpsgIdMap :  MappingTable<GlobalEpsgIdMap,  string, string>
    {

        #region Protected Methods

        /// <summary>
        /// Fills the singletone. Should ever be executed exactly once.
        /// </summary>
        protected override void Fill()
        {
            // These IDs are not specified as datums in EPSG, and therefore don't have a EPSG ID. 
            // "CGCS2000" = GCS CGCS2000
            this.Add( "CGCS2000", "1043" );
            // "RGAF09" = RealidaddeAntropica2009
            this.Add("RGAF09", "1073");
            // "RGNC91-93"= 4679 (Nouvelle-Caldonie (Sud), RGNC91-93, REF:Applied,PGCCA; superseded by. 6749)
            this.Add("RGNC9193", "6749");
            // "RGFG95" = GCS RGFG95
            this.Add("RGFG95", "6624");
            // "RGR92" = GCS RGR92
            this.Add("RGR92", "6627");
            // ITRF1988 = WGS 84 using ITRF1988
            this.Add("ITRF1988", "6647");
            // ITRF1989 = WGS 84 using ITRF1989
            this.Add("ITRF1989", "6648");
            // ITRF1990 = WGS 84 using ITRF1990
            this.Add("ITRF1990", "6649");
            // ITRF1991 = WGS 84 using ITRF1991
            this.Add("ITRF1991", "6650");
            // ITRF1992 = WGS 84 using ITRF1992
            this.Add("ITRF1992", "6651");
            // ITRF1993 = WGS 84 using ITRF1993
            this.Add("ITRF1993", "6652");
            // ITRF1994 = WGS 84 using ITRF1994
            this.Add("ITRF1994", "6653");
            // ITRF1996 = WGS 84 using ITRF1996
            this.Add("ITRF1996", "6654");
            // ITRF1997 = WGS 84 using ITRF1997
            this.Add("ITRF1997", "6655");
            // ITRF2000 = WGS 84 using ITRF2000
            this.Add("ITRF2000", "6656");
            // GDA94 = GCS GDA94
            this.Add("GDA94", "6283");
            // ITRF2008 = WGS 84 using ITRF2008
            this.Add("ITRF2008", "1061");
            // ITRF2005 = WGS 84 using ITRF2005
            this.Add("ITRF2005", "6896");
            // GDA2020 = GCS GDA2020
            this.Add("GDA2020", "1168");
            // ITRF2014 = WGS 84 using ITRF2014
            this.Add("ITRF2014", "1165");
            // PA11 = GCS PA11
            this.Add("NAD83PA11", "1117");
            // MA11 = GCS MA11
            this.Add("NAD83MA11", "1118");
            // CORS96 = GCS CORS96
            this.Add("NAD83CORS96", "1133");
            // NAD83(2011) = GCS NAD83(2011)
            this.Add("NAD832011", "1116");
            // CSRS = GCS NAD83(CSRS)   
            this.Add("NAD83CSRS", "6140");
            // NAD83(CSRS) 1997 = GCS NAD83(CSRS) 1997
            this.Add("NAD83CSRS1997", "1194");
            // NAD83(CSRS) 2002 = GCS NAD83(CSRS) 2002
            this.Add("NAD83CSRS2002", "1195");
            // NAD83(CSRS) 2010 = GCS NAD83(CSRS) 2010
            this.Add("NAD83CSRS2010", "1198");
            // JGD2000 = GCS JGD2000
            this.Add("JGD2000", "6612");
            // stays the old EPSG number, since its defined by itrf2008
            this.Add("ETRS89", "6258");
            // this one has a ETRS89-name but its ETRF2000R05
            this.Add("ETRF2000R05", "1186");
            // NAD83  = GCS North American Datum 1983
            this.Add("NAD83", "6269");
            // NZGD2000 = GCS NZGD2000
            this.Add("NZGD2000", "6167");
            // SIRGAS95 = GCS SIRGAS-1995
            this.Add("SIRGAS95", "6170");
            // SIRGASCON = not in EPSG.
            this.Add("SIRGASCON", "");
            // SIRGAS2000 = GCS SIRGAS 2000 
            this.Add("SIRGAS2000", "6674");
            // POSGAR07 = GCS POSGAR 2007 
            this.Add("POSGAR07", "1062");
            // MAGNA-NAD83-SIRGAS = GCS MAGNA-SIRGAS 
            this.Add("MAGNASIRGAS", "6686");
            // RGTAAF07 = not in EPSG
            this.Add("RGTAAF07", "1113");
            // RGF93v2 = GCS RGF93 v2 (ETRS89) 
            this.Add("RGF93v2", "6171");
            // EST97 = GCS EST97 
            this.Add("EST97", "6180");
        }

        #endregion
    }
}
