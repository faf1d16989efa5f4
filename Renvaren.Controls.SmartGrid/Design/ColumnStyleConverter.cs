/*
 * Supplies a design-time dropdown of style names for a property on a Column object. When the
 * edited instance's full type name is the Column type, the list is exclusive and holds the Style
 * type's DefaultName followed by the Name of each style on the column's parent. Types and members
 * are reached by reflection and full-name comparison, not by direct references. If any reflection
 * step throws, the error is shown through the host's IUIService when it is available, and the base
 * converter's values are returned.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Renvaren.Controls.SmartGrid;
using System.Collections;
using System.Windows.Forms.Design;
using System.Reflection;

namespace Renvaren.Controls.SmartGrid.Design
{
  /// <summary>
  /// ColumnStyle property converter which provides a dropdown list of possible values.
  /// </summary>
  public class ColumnStyleConverter : TypeConverter
  {
    /// <summary>
    /// Compares the instance's full type name instead of doing a type check, so any type with
    /// exactly that name qualifies.
    /// </summary>
    private static bool IsColumnType(ITypeDescriptorContext context)
    {
      return context.Instance.GetType().FullName == "Renvaren.Controls.SmartGrid.Column";
    }

    public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
    {
      // Only Column instances get a standard-values list. Other instances, and a null context (the
      // check short-circuits), fall back to the base behaviour.
      if (context != null && IsColumnType(context))
        return true;

      return base.GetStandardValuesSupported(context);
    }

    public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
    {
      // Exclusive means the property grid offers only the listed names and no free text.
      if (context != null && IsColumnType(context))
        return true;

      return base.GetStandardValuesExclusive(context);
    }

    public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
    {
      if (context != null && IsColumnType(context))
      {
        try
        {
          //default
          Type type = context.Instance.GetType().Assembly.GetType("Renvaren.Controls.SmartGrid.Style");
          // The Style type is looked up in the column's own assembly. DefaultName is read as a
          // static field, hence the null target.
          FieldInfo info = type.GetField("DefaultName");
          string defValue = Convert.ToString(info.GetValue(null));

          //styles
          Type colType = context.Instance.GetType();
          // Parent is found as an instance field, public or non-public, on the column's runtime
          // type.
          info = colType.GetField("Parent", BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Public);

          ArrayList list = new ArrayList();
          // The default name always comes first, then the parent's styles in list order; repeated
          // names are kept as they are.
          list.Add(defValue);

          Object parent = info.GetValue(context.Instance);
          PropertyInfo pi = parent.GetType().GetProperty("Styles");
          IList styles = (IList)pi.GetValue(parent, null);

          foreach (Object st in styles)
          {
            pi = st.GetType().GetProperty("Name");
            String name = Convert.ToString(pi.GetValue(st, null));
            list.Add(name);
          }

          return new TypeConverter.StandardValuesCollection(list);

        }
        catch (Exception e)
        {
          // Without IUIService the error is dropped. In both cases execution falls through to the
          // base values below.
          IUIService iui = context.GetService(typeof(IUIService)) as IUIService;
          if (iui != null)
            iui.ShowError(e, "Internal error");
        }

      }

      return base.GetStandardValues(context);
    }
  }
}
