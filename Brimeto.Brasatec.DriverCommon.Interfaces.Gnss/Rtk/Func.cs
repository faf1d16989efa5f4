namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
   /// <summary>
   /// Overloads Func as ReadOnlyTimedMember takes six arguments in the getter and five in the setter.
   /// </summary>
   /// <typeparam name="T1">Type of argument.</typeparam>
   /// <typeparam name="T2">Type of argument.</typeparam>
   /// <typeparam name="T3">Type of argument.</typeparam>
   /// <typeparam name="T4">Type of argument.</typeparam>
   /// <typeparam name="T5">Type of argument.</typeparam>
   /// <typeparam name="TResult">Prototype of function.</typeparam>
   /// <param name="arg1">Argument 1.</param>
   /// <param name="arg2">Argument 2.</param>
   /// <param name="arg3">Argument 3.</param>
   /// <param name="arg4">Argument 4.</param>
   /// <param name="arg5">Argument 5.</param>
   /// <returns>Result.</returns>
   public delegate TResult Func<T1, T2, T3, T4, T5, TResult>( T1 arg1,
                                                              T2 arg2, 
                                                              T3 arg3,
                                                              T4 arg4,
                                                              T5 arg5 );
}
