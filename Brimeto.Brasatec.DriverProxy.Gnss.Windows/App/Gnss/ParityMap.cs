/*
 * Pairs Parity values with ParityProxy values through the shared MappingTable base.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces;

namespace App.Gnss
{
  class ParityMap : MappingTable<ParityMap, Parity, ParityProxy>
  {
  }
}
