/*
 * Gives callers one IMivimextionFactory through a get-only property.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
   public interface IMivimextionFactoryContainer
   {
      IMivimextionFactory MivimextionFactory { get; }
   }
}
