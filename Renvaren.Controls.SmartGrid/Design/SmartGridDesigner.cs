/*
 * Design-time support for the grid control. It offers Load, Save, Design and Dock both as
 * context-menu verbs and as smart-tag items, writes the grid to XML through SGXmlSerializer, and
 * reads it back through the control's own LoadXml. It also routes the VScrollBar, HScrollBar and
 * DataSource properties through the designer. Design writes the grid to a temporary file, runs an
 * external executable whose path comes from the registry, and reloads the file if that process
 * exits with the OK code. While loading, the control calls back into CFInstantiate to add columns
 * or styles to the host container, destroy them, or ask for the screen DPI. Initialize requires a
 * license, and AssociatedComponents reports the grid's columns and styles as belonging to it.
 */
using System;

using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Reflection;
using System.ComponentModel.Design;
using System.Collections;
using System.Runtime.Serialization;

using System.Diagnostics;

using Microsoft.Win32;

namespace Renvaren.Controls.SmartGrid.Design
{
  /// <summary>
  /// LicenseManager.Validate in Initialize resolves the provider named in this attribute.
  /// </summary>
  [LicenseProvider("Renvaren.License.RenvarenLicenseProvider, Renvaren.License, Version=1.0.0.0, Culture=neutral, PublicKeyToken=7444f602060105f9")]
  public class SmartGridDesigner : ControlDesigner
  {
    #region Nested classes

    /// <summary>
    /// The exception that is thrown when no designer is deployed
    /// </summary>
    internal class DesignerException : Exception
    {
      /// <summary>
      /// Initializes a new instance of the <see cref="DesignerException"/> class.
      /// </summary>
      internal DesignerException() : base("Designer not found!") { }
    }

    #endregion

    #region Variables
    /// <summary>
    /// Built once in the constructor; each read of Verbs wraps them in a new collection.
    /// </summary>
    private DesignerVerb[] m_verbs;
    private OpenFileDialog ofd;
    private SaveFileDialog sfd;
    /// <summary>
    /// Captured in PreFilterProperties. The designer's VScrollBar and HScrollBar properties read
    /// and write the real control values through them, so those accessors depend on
    /// PreFilterProperties having found the property.
    /// </summary>
    private PropertyDescriptor oldVScrollBarPropertyDescriptor;
    private PropertyDescriptor oldHScrollBarPropertyDescriptor;
    /// <summary>
    /// Created lazily on the first read of ActionLists.
    /// </summary>
    private DesignerActionListCollection m_actionLists;
    /// <summary>
    /// Registry paths searched by GetRegistrySetting; assigned once in the static constructor.
    /// </summary>
    private static readonly string MFT2010RegName;
    private static readonly string MFTRegName;
    #endregion

    #region Constructors
    static SmartGridDesigner()
    {
      MFT2010RegName = @"Software\Renvaren\Renvaren MobileForms Toolkit 2010";
      MFTRegName = @"Software\Renvaren\Renvaren MobileForms Toolkit - Windows Mobile";
    }

    public SmartGridDesigner()
    {
      // Each verb has a matching smart-tag item in SmartGridActionList, which forwards to the same
      // handler.
      m_verbs = new DesignerVerb[] { 
        new DesignerVerb("Load",new EventHandler(OnLoad)), 
        new DesignerVerb("Save",new EventHandler(OnSave)),
        new DesignerVerb("Design",new EventHandler(OnDesign)),
        new DesignerVerb("Dock in parent container",new EventHandler(OnDock))
      };

      // Both dialogs are kept for the designer's lifetime and filter on XML files, with an
      // all-files fallback.
      ofd = new OpenFileDialog();
      ofd.Filter = "XML files|*.xml|All files|*.*";

      sfd = new SaveFileDialog();
      sfd.Filter = "XML files|*.xml|All files|*.*";
    }
    #endregion

    protected override void Dispose(bool disposing)
    {
      base.Dispose(disposing);
    }

    public override DesignerVerbCollection Verbs
    {
      get
      {
        return new DesignerVerbCollection(m_verbs);
      }
    }

    protected void OnDock(object sender, EventArgs e)
    {
      // Fill makes the grid take its parent's whole client area.
      if (Control != null)
        Control.Dock = DockStyle.Fill;
    }
    protected void OnLoad(object sender, EventArgs e)
    {
      // Any failure, whether in the dialog or during loading, goes to DisplayError instead of
      // propagating to the IDE.
      try
      {
        if (ofd.ShowDialog() == DialogResult.OK)
        {
          LoadXml(ofd.FileName);
        }
      }
      catch (Exception ex)
      {
        DisplayError(ex);
      }
    }

    protected void OnSave(object sender, EventArgs e)
    {
      try
      {
        // Nothing is written if the user cancels the dialog.
        if (sfd.ShowDialog() == DialogResult.OK)
          SGXmlSerializer.SaveXml(sfd.FileName, Control);
      }
      catch (Exception ex)
      {
        DisplayError(ex);
      }
    }

    protected void OnDesign(object sender, EventArgs e)
    {
      // Declared outside both try blocks so the finally can delete the temporary file on every
      // path.
      string fileName = null;
      try
      {
        try
        {
          // GetTempFileName creates an empty file; the grid is written into it so the external
          // designer starts from the current state.
          fileName = System.IO.Path.GetTempFileName();

          SGXmlSerializer.SaveXml(fileName, Control);

          // Both registry values must be present. If either is missing, DesignerException is
          // thrown, and the inner catch turns it into an informational message rather than an
          // error report.
          string designerExePath = GetRegistrySetting("SmartGrid", "DesignerAssembly", null) as string;
          string designerClass = GetRegistrySetting("SmartGrid", "DesignerClass", null) as string;
          if (designerExePath == null || designerClass == null)
            throw new DesignerException();

          // The path is quoted so a name with spaces arrives as one argument. WaitForExit blocks
          // the IDE thread until the designer closes.
          Process p = Process.Start(designerExePath, "\"" + fileName + "\"");
          p.WaitForExit();

          object result = p.ExitCode;

          // The exit code is compared with DialogResult.OK (1). Only then is the edited file
          // loaded back; any other exit code leaves the grid unchanged.
          if (Convert.ToInt32(DialogResult.OK) == Convert.ToInt32(result))
          {
            LoadXml(fileName);
          }
        }
        catch (DesignerException)
        {
          MessageBox.Show("SmartGrid Designer was not found.\nThe Designer is a bonus tool for SmartGrid Profesional licence.\n\nConsult www.gridvendor.example/developer for further assistance.",
            "No designer.");
        }
        catch (Exception dex)
        {
          DisplayError(dex);
        }
      }
      finally
      {
        try
        {
          // Deletion errors are ignored so that cleanup cannot replace the outcome already
          // reported.
          if (fileName != null)
            System.IO.File.Delete(fileName);
        }
        catch { }
      }
    }

    private void LoadXml(string fileName)
    {
      // The load is bracketed by OnComponentChanging and OnComponentChanged so the host records it
      // as a change. Both calls are skipped when the service is absent.
      IComponentChangeService changeService =
        (IComponentChangeService)GetService(typeof(IComponentChangeService));
      if (changeService != null)
        changeService.OnComponentChanging(Control, null);

      //smartgrid
      Type type = System.Type.GetType("Renvaren.Controls.SmartGrid.SmartGrid+DesignTimeCallback");
      // The control's LoadXml takes a file name and a DesignTimeCallback delegate. Binding that
      // delegate to this designer's private CFInstantiate lets the control create, destroy or
      // query through the designer while it loads.
      MethodInfo info_inst = GetType().GetMethod("CFInstantiate", BindingFlags.NonPublic | BindingFlags.Instance);

      MethodInfo info = Control.GetType().GetMethod("LoadXml", new Type[] { typeof(string), type });

      info.Invoke(Control, new object[] { fileName, Delegate.CreateDelegate(type, this, info_inst) });

      if (changeService != null)
        changeService.OnComponentChanged(Control, null, null, null);
    }

    /// <summary>
    /// The point arrives in screen coordinates and is converted to client ones. The grid receives
    /// mouse input at design time only over a child ScrollBar; everywhere else the designer handles
    /// it.
    /// </summary>
    protected override bool GetHitTest(Point point)
    {
      return (Control.GetChildAtPoint(Control.PointToClient(point)) is ScrollBar);
    }


    /// <summary>
    /// Type checks compare full names, the same way as in the converters.
    /// </summary>
    private static bool IsColumnType(object value)
    {
      return value.GetType().FullName == "Renvaren.Controls.SmartGrid.Column";
    }

    private static bool IsStyleType(object value)
    {
      return value.GetType().FullName == "Renvaren.Controls.SmartGrid.Style";

    }

    /// <summary>
    /// Name is read and written by reflection on whatever runtime type is passed, so the same
    /// helpers serve both columns and styles.
    /// </summary>
    private static string GetObjectName(object column)
    {
      PropertyInfo pi = column.GetType().GetProperty("Name");
      return Convert.ToString(pi.GetValue(column, null));
    }

    private static void SetObjectName(object column, string name)
    {
      PropertyInfo pi = column.GetType().GetProperty("Name");
      pi.SetValue(column, name, null);
    }

    /// <summary>
    /// Generic instantiation function. Create and remove columns or retrieves the DPI.
    /// </summary>
    private object CFInstantiate(object obj, object obj2)
    {
      // An int in obj selects an action on obj2: 0 adds obj2 to the container as a column or
      // style, 1 destroys each item of obj2.Columns, and 2 destroys each item of obj2.Styles.
      // Otherwise, if obj2's string form is "DPI", the screen DPI is returned as a Size. Every
      // other case returns null.
      IDesignerHost host = GetService(typeof(IDesignerHost)) as IDesignerHost;

      #region obj1/int , obj2/Parent

      //Adding and removing columns
      if (obj is int)
      {
        int ad = (int)obj;
        switch (ad)
        {
          case 0: //add column
            #region Add column
            // Only Column or Style instances are added; a null or any other object makes the add a
            // no-op.
            if (obj2 == null || (!(IsColumnType(obj2) || IsStyleType(obj2))))
              return null;

            obj = obj2;

            try
            {
              // Adding under the object's Name sites it in the design container. If the host
              // rejects the name, the rename dialog below is used.
              host.Container.Add((IComponent)obj, GetObjectName(obj));
            }
            catch (Exception ex)
            {
              // The dialog receives the host, the rejection message and the type name. Confirming
              // retries with the new name; cancelling adds the object without a name and leaves
              // naming to the container.
              ColumnName nameDlg = new ColumnName(host, ex.Message, obj.GetType().Name);

              nameDlg.Name = GetObjectName(obj);

              if (nameDlg.ShowDialog() == DialogResult.OK)
              {
                SetObjectName(obj, nameDlg.Name);
                host.Container.Add((IComponent)obj, GetObjectName(obj));
              }
              else
              {
                host.Container.Add((IComponent)obj);
              }

              nameDlg.Dispose();
              nameDlg = null;
            }
            break;
            #endregion

          //destroy all columns
          case 1: //destroy column
            #region Remove all columns
            // Columns is read by reflection from obj2, the grid, and each entry is removed from
            // the design container through DestroyComponent.
            PropertyInfo pi = obj2.GetType().GetProperty("Columns");
            IList list = (IList)pi.GetValue(obj2, null);

            foreach (IComponent comp in list)
            {
              host.DestroyComponent(comp);
            }

            return null;
            #endregion

          case 2: //destroy style 
            #region Remove all styles

            // Same as the column case, but for the Styles list.
            pi = obj2.GetType().GetProperty("Styles");
            IList list2 = (IList)pi.GetValue(obj2, null);

            foreach (IComponent comp in list2)
            {
              host.DestroyComponent(comp);
            }

            return null;
            #endregion
        }
      }
      #endregion

      #region obj1/string , obj2/string/object/Size
      //get DPI
      if (Convert.ToString(obj2) == "DPI")
      {
        bool dpi = true;
        int dpix = 96, dpiy = 96;

        if (dpi)
        {
          // The DPI comes from a Graphics created on the grid and is truncated to int, so 120.0
          // becomes 120. The Graphics is disposed right away.
          Graphics gr = Control.CreateGraphics();
          dpix = (int)gr.DpiX;
          dpiy = (int)gr.DpiY;
          gr.Dispose();
          gr = null;
        }

        return new Size(dpix, dpiy);
      }
      #endregion

      return null;
    }

    #region ITypeDescriptorContext Members

    public override void Initialize(IComponent component)
    {
      base.Initialize(component);
      License lic = null;
      try
      {
        lic = LicenseManager.Validate(this.GetType(), this.Component);
      }
      catch (ArgumentException)
      {
        // If the license provider not found, this causes a code error.
        // We don't want to throw this exception, we'll throw our own.
        lic = null;
      }
      // A null license, whether from the catch or from Validate, stops initialization with a
      // LicenseException that names the component type.
      if (lic == null)
        throw new LicenseException(this.Component.GetType(), this.Component, this.Component.GetType().Name + ": License provider not found. Please reinstall Renvaren MobileForms Toolkit.");
    }

    /// <summary>
    /// Replaces the control's VScrollBar, HScrollBar and DataSource entries with same-named shadow
    /// properties on this designer, so property-grid edits pass through the accessors below. The
    /// original scroll-bar descriptors are kept so the real values can still be reached.
    /// </summary>
    protected override void PreFilterProperties(IDictionary properties)
    {
      base.PreFilterProperties(properties);

      // An empty array adds no attributes, so the shadow properties keep those of the original
      // descriptors.
      Attribute[] attrs = new Attribute[] { };

      if (properties.Contains("VScrollBar"))
      {
        oldVScrollBarPropertyDescriptor = (PropertyDescriptor)properties["VScrollBar"];
        properties["VScrollBar"] = TypeDescriptor.CreateProperty(typeof(SmartGridDesigner), oldVScrollBarPropertyDescriptor, attrs);

      }

      if (properties.Contains("HScrollBar"))
      {
        oldHScrollBarPropertyDescriptor = (PropertyDescriptor)properties["HScrollBar"];
        properties["HScrollBar"] = TypeDescriptor.CreateProperty(typeof(SmartGridDesigner), oldHScrollBarPropertyDescriptor, attrs);
      }

      if (properties.Contains("DataSource"))
      {
        PropertyDescriptor dataSource = (PropertyDescriptor)properties["DataSource"];
        properties["DataSource"] = TypeDescriptor.CreateProperty(typeof(SmartGridDesigner), dataSource, attrs);
      }
    }


    public Control VScrollBar
    {
      get
      {
        if (Control != null)
        {
          return (Control)oldVScrollBarPropertyDescriptor.GetValue(Control);
        }
        return null;
      }
      set
      {
        if (Control != null)
        {
          // The outgoing scroll bar is captured before it is replaced. Once the grid holds the new
          // one, the old control is added to the root component and brought to front, so it stays
          // a child of the design surface.
          Control prevControl = this.VScrollBar;

          oldVScrollBarPropertyDescriptor.SetValue(Control, value);

          IDesignerHost host = this.GetService(typeof(IDesignerHost)) as IDesignerHost;
          if (prevControl != null && host != null && host.RootComponent is Control)
          {
            ((Control)host.RootComponent).Controls.Add(prevControl);
            prevControl.BringToFront();
          }
        }
      }
    }

    /// <summary>
    /// The designer's serializer writes the property only while a scroll bar is assigned.
    /// </summary>
    protected virtual bool ShouldSerializeVScrollBar()
    {
      return (VScrollBar != null);
    }

    public Control HScrollBar
    {
      get
      {
        if (Control != null)
        {
          return (Control)oldHScrollBarPropertyDescriptor.GetValue(Control);
        }
        return null;
      }
      set
      {
        if (Control != null)
        {
          // Follows the same replacement rule as VScrollBar.
          Control prevControl = this.HScrollBar;

          oldHScrollBarPropertyDescriptor.SetValue(Control, value);

          IDesignerHost host = this.GetService(typeof(IDesignerHost)) as IDesignerHost;
          if (prevControl != null && host != null && host.RootComponent is Control)
          {
            ((Control)host.RootComponent).Controls.Add(prevControl);
            prevControl.BringToFront();
          }
        }
      }
    }

    protected virtual bool ShouldSerializeHScrollBar()
    {
      return (HScrollBar != null);
    }

    /// <summary>
    /// Unlike the scroll bars, DataSource goes straight to the component's public property by
    /// reflection, not through a saved descriptor.
    /// </summary>
    public object DataSource
    {
      get { return GetPropertyValue(this.Component, "DataSource"); }
      set { SetPropertyValue(this.Component, "DataSource", value); }
    }

    protected virtual bool ShouldSerializeDataSource()
    {
      return (DataSource != null);
    }

    /// <summary>
    /// Needs a public property of that name on the runtime type. If there is none, GetProperty
    /// returns null and the call fails.
    /// </summary>
    private object GetPropertyValue(object obj, string propertyName)
    {
      PropertyInfo pi = obj.GetType().GetProperty(propertyName);
      return pi.GetValue(obj, null);
    }


    private void SetPropertyValue(object obj, string propertyName, object value)
    {
      PropertyInfo pi = obj.GetType().GetProperty(propertyName);
      pi.SetValue(obj, value, null);
    }
    #endregion

    #region Smart Tag

    private void BuildActionLists()
    {
      // The data-source list comes first and is the only one with AutoShow, so the smart tag opens
      // on its own when a grid is created.
      m_actionLists = new DesignerActionListCollection();
      m_actionLists.Add(new SmartGridChooseDataSourceActionList(this));
      m_actionLists.Add(new SmartGridActionList(this));
      m_actionLists[0].AutoShow = true;
    }

    public override DesignerActionListCollection ActionLists
    {
      get
      {
        if (m_actionLists == null)
          BuildActionLists();

        return m_actionLists;
      }
    }

    /// <summary>
    /// Columns and styles are collected through TypeDescriptor. If neither yields any component,
    /// the base set is returned instead.
    /// </summary>
    public override ICollection AssociatedComponents
    {
      get
      {
        ArrayList components = new ArrayList();

        PropertyDescriptor pd = TypeDescriptor.GetProperties(Control)["Columns"];
        if (pd != null)
        {
          IList columns = pd.GetValue(Control) as IList;
          if (columns != null)
          {
            foreach (IComponent comp in columns)
              components.Add(comp);
          }
        }

        pd = TypeDescriptor.GetProperties(Control)["Styles"];
        if (pd != null)
        {
          IList styles = pd.GetValue(Control) as IList;
          if (styles != null)
          {
            foreach (IComponent comp in styles)
              components.Add(comp);
          }
        }

        if (components.Count > 0)
          return components;

        return base.AssociatedComponents;
      }
    }

    [ComplexBindingProperties("DataSource", "DataMember")]
    private class SmartGridChooseDataSourceActionList : DesignerActionList
    {
      private SmartGridDesigner owner;

      public SmartGridChooseDataSourceActionList(SmartGridDesigner owner)
        : base(owner.Component)
      {
        this.owner = owner;
      }
      public override DesignerActionItemCollection GetSortedActionItems()
      {
        DesignerActionItemCollection items = new DesignerActionItemCollection();

        // The only item, bound by name to the DataSource property below.
        DesignerActionPropertyItem dataSourceItem = new DesignerActionPropertyItem("DataSource", "Choose Data Source");
        dataSourceItem.RelatedComponent = owner.Component;
        items.Add(dataSourceItem);

        return items;
      }

      /// <summary>
      /// AttributeProvider makes the property grid treat this object property like an IListSource
      /// one, which brings up the data-source picker.
      /// </summary>
      [AttributeProvider(typeof(IListSource))]
      public object DataSource
      {
        get { return owner.DataSource; }
        set
        {
          IComponent component = owner.Component;

          IDesignerHost designerHost = owner.Component.Site.GetService(typeof(IDesignerHost)) as IDesignerHost;

          PropertyDescriptor changingPropertyDescriptor = TypeDescriptor.GetProperties(component)["DataSource"];

          IComponentChangeService ccs = owner.Component.Site.GetService(typeof(IComponentChangeService)) as IComponentChangeService;

          // The change-notification calls and the assignment run in one designer transaction, so
          // they form a single undo unit. The label falls back to a fixed name when the component
          // has no site.
          DesignerTransaction transaction = designerHost.CreateTransaction(
              string.Format("<{0}> DataSource changed", component.Site != null ? component.Site.Name : "AdvancedList"));

          try
          {
            ccs.OnComponentChanging(owner.Component, changingPropertyDescriptor);
            owner.DataSource = value;
            ccs.OnComponentChanged(owner.Component, changingPropertyDescriptor, null, null);

            // Clearing the reference after Commit is what stops the finally block from cancelling
            // a committed transaction.
            transaction.Commit();
            transaction = null;
          }
          finally
          {
            if (transaction != null)
              transaction.Cancel();
          }
        }
      }
    }

    private class SmartGridActionList : DesignerActionList
    {
      private SmartGridDesigner m_owner;

      public SmartGridActionList(SmartGridDesigner owner)
        : base(owner.Component)
      {
        m_owner = owner;
      }

      public override DesignerActionItemCollection GetSortedActionItems()
      {
        DesignerActionItemCollection items = new DesignerActionItemCollection();

        // Items are matched by name to the public methods below through reflection, so the names
        // must stay in step. The true flag also lists each item as a designer verb.
        items.Add(new DesignerActionMethodItem(this, "OnLoad", "Load", true));
        items.Add(new DesignerActionMethodItem(this, "OnSave", "Save", true));
        items.Add(new DesignerActionMethodItem(this, "OnDesign", "Design", true));
        items.Add(new DesignerActionMethodItem(this, "OnDock", "Dock in parent container", true));

        return items;
      }

      /// <summary>
      /// Each wrapper forwards to the designer's handler, with this list as the sender.
      /// </summary>
      public void OnDock()
      {
        m_owner.OnDock(this, EventArgs.Empty);
      }

      public void OnLoad()
      {
        m_owner.OnLoad(this, EventArgs.Empty);
      }

      public void OnSave()
      {
        m_owner.OnSave(this, EventArgs.Empty);
      }

      public void OnDesign()
      {
        m_owner.OnDesign(this, EventArgs.Empty);
      }
    }
    #endregion

    #region Registry
    private static object GetRegistrySetting(string subkeyName, string name, object defaultValue)
    {
      // Lookup order is current user, then local machine under MFTRegName, then current user under
      // MFT2010RegName. The first non-null value wins; if all three miss, defaultValue is
      // returned.
      object result = GetRegistryValue(Registry.CurrentUser, MFTRegName, subkeyName, name);

      if (result == null)
        result = GetRegistryValue(Registry.LocalMachine, MFTRegName, subkeyName, name);

      if (result == null)
        result = GetRegistryValue(Registry.CurrentUser, MFT2010RegName, subkeyName, name);

      if (result == null)
        return defaultValue;
      return result;
    }

    /// <summary>
    /// Gets the Registry value.
    /// </summary>
    /// <param name="rootKey">The registry base.</param>
    /// <param name="rootName">The product lication in the register - a root directory for SmartGrid.</param>
    /// <param name="subkeyName">The product subkey in the register - a directory for a particular component like ScreenWiper.</param>
    /// <param name="name">The name of the register item.</param>
    private static object GetRegistryValue(RegistryKey rootKey, string rootName, string subkeyName, string name)
    {
      object obj = null;
      // An empty subkey name opens the root path itself. Path.Combine joins with a backslash,
      // which is the registry separator. OpenSubKey opens read-only and returns null for a missing
      // key, which leaves obj null.
      RegistryKey subkey = rootKey.OpenSubKey(string.IsNullOrEmpty(subkeyName) ? rootName : System.IO.Path.Combine(rootName, subkeyName));
      if (subkey != null)
      {
        obj = subkey.GetValue(name);
        // Closed as soon as the value has been read.
        subkey.Close();
      }
      return obj;
    }
    #endregion
  }
}
