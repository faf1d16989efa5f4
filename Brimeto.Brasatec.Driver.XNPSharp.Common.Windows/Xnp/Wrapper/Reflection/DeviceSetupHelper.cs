/*
 * Keeps process-wide registries of protocol definitions found by reflection: value types, request,
 * response, device-event and client-event function definitions, trace channels, variables and enum
 * types. LoadAssembly is the entry point. It runs five scanners over the assembly's types, each
 * creating matching classes through their parameterless constructors and adding them to the static
 * maps. It then records the assembly, so a second call with the same assembly does nothing. Reload
 * clears the registries before loading again, while GetProtocolAssemblies only finds and loads
 * assembly files from disk into the caller's list, optionally filtered by version tag, without
 * registering anything.
 */
namespace Brimeto.Xnp.Wrapper.Reflection {
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Xml.Serialization;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    using Type = System.Type;

    internal static class DeviceSetupHelper {
        #region fields
        private static bool loadDefaultAssemblies = false;
        private static List<Type> deviceTypeEnumTypes;
        private static List<Type> capabilityIdEnumTypes;
        private static List<Type> enumTypes;
        private static List<string> additionalAssemblySearchPatterns;
        private static List<string> additionalAssemblyPaths;
        private static List<Assembly> loadedAssemblies;
        #endregion

        /// <summary>
        /// Every registry is created here and is only cleared afterwards, so callers may keep
        /// references to these collections across Reload.
        /// </summary>
        static DeviceSetupHelper() {
            ValueTypes = new TypeCollection("ValueTypes");
            RequestFunctions = new FunctionMap();
            ResponseFunctions = new FunctionMap();
            DeviceEventFunctions = new FunctionMap();
            ClientEventFunctions = new FunctionMap();
            TraceChannels = new TraceChannelMap();
            Variables = new VariableMap();
            AdditionalAssemblyPatterns = new List<string>();
            deviceTypeEnumTypes = new List<Type>();
            capabilityIdEnumTypes = new List<Type>();
            enumTypes = new List<Type>();
            additionalAssemblySearchPatterns = new List<string>();
            additionalAssemblyPaths = new List<string>();
            loadedAssemblies = new List<Assembly>();
        }

        #region properties
        private static List<string> _additionalAssemblyPatterns = null;
        private static List<string> AdditionalAssemblyPatterns {
            get {
                return _additionalAssemblyPatterns;
            }
            set {
                _additionalAssemblyPatterns = value;
            }
        }
        public static bool LoadDefaultAssemblies {
            get {
                return loadDefaultAssemblies;
            }
            set {
                loadDefaultAssemblies = value;
            }
        }
        public static TypeCollection ValueTypes { get; private set; }
        public static FunctionMap RequestFunctions { get; private set; }
        public static FunctionMap ResponseFunctions { get; private set; }
        public static FunctionMap DeviceEventFunctions { get; private set; }
        public static FunctionMap ClientEventFunctions { get; private set; }
        public static TraceChannelMap TraceChannels { get; private set; }
        public static VariableMap Variables { get; private set; }
        public static List<Type> DeviceTypeEnumTypes {
            get {
                return deviceTypeEnumTypes;
            }
            private set {
                deviceTypeEnumTypes = value;
            }
        }
        public static List<Type> CapabilityIdEnumTypes {
            get {
                return capabilityIdEnumTypes;
            }
            private set {
                capabilityIdEnumTypes = value;
            }
        }
        public static List<Type> EnumTypes {
            get {
                return enumTypes;
            }
            private set {
                enumTypes = value;
            }
        }
        public static List<string> AdditionalAssemblySearchPatterns {
            get {
                return additionalAssemblySearchPatterns;
            }
            private set {
                additionalAssemblySearchPatterns = value;
            }
        }
        public static List<string> AdditionalAssemblyPaths {
            get {
                return additionalAssemblyPaths;
            }
            private set {
                additionalAssemblyPaths = value;
            }
        }
        public static List<Assembly> LoadedAssemblies {
            get {
                return loadedAssemblies;
            }
            private set {
                loadedAssemblies = value;
            }
        }
        #endregion

        #region public methods
        /// <summary>
        /// Clearing LoadedAssemblies in InitHelpers is what lets a later LoadAssembly call register
        /// an already-seen assembly again.
        /// </summary>
        public static void Reload() {
            InitHelpers();
            LoadBasicAssemblies();
        }
        public static void Load(Assembly assembly) {
            LoadAssembly(assembly);
        }
        /// <summary>
        /// Returns an empty string for every device type; the argument is not read.
        /// </summary>
        public static string GetDeviceName(int deviceType) {
            return string.Empty;
        }
        /// <summary>
        /// Each call builds a new descriptor that carries only the given id, with an empty name and
        /// description.
        /// </summary>
        public static CapabilityIdDescriptor GetCapabilityDescriptor(int capabilityId) {
            return new CapabilityIdDescriptor(capabilityId, string.Empty, string.Empty);
        }
        #endregion

        internal class CapabilityIdDescriptor {
            public int Id { get; set; }
            public string Name { get; set; }
            public string Description { get; set; }

            public CapabilityIdDescriptor(int id, string name, string description) {
                this.Id = id;
                this.Name = name;
                this.Description = description;
            }
        }

        /// <summary>
        /// The assembly is recorded only after all five loaders return, so an exception from any of
        /// them leaves it unrecorded and a later call runs every loader again; the keyed maps then
        /// keep their first entries.
        /// </summary>
        public static void LoadAssembly(Assembly assembly) {
            if (LoadedAssemblies.Contains(assembly))
                return;
            LoadValueTypeAssembly(assembly);
            LoadXnp1TypesAssembly(assembly);
            LoadEnumTypes(assembly);
            LoadTraceChannelAssembly(assembly);
            LoadVariableAssembly(assembly);
            LoadedAssemblies.Add(assembly);
        }

        /// <summary>
        /// Clear keeps the same instances, so earlier references see the emptied registries;
        /// AdditionalAssemblySearchPatterns and AdditionalAssemblyPaths are not cleared and keep
        /// their contents through Reload.
        /// </summary>
        private static void InitHelpers() {
            LoadedAssemblies.Clear();
            ValueTypes.Clear();
            RequestFunctions.Clear();
            ResponseFunctions.Clear();
            DeviceEventFunctions.Clear();
            ClientEventFunctions.Clear();
            TraceChannels.Clear();
            Variables.Clear();
            AdditionalAssemblyPatterns.Clear();
            DeviceTypeEnumTypes.Clear();
            CapabilityIdEnumTypes.Clear();
            EnumTypes.Clear();
        }
        private static void LoadBasicAssemblies() {
        }

        private static void LoadValueTypeAssembly(Assembly assembly) {
            LoadValueTypes(assembly, ValueTypes);
        }
        private static void LoadXnp1TypesAssembly(Assembly assembly) {
            // Each attribute kind fills its own map, so a class marked with two of these
            // attributes is created and registered once per map.
            LoadTypesWithAttributeFromReflectedAssembly<RequestAttribute>(assembly, RequestFunctions);
            LoadTypesWithAttributeFromReflectedAssembly<ResponseAttribute>(assembly, ResponseFunctions);
            LoadTypesWithAttributeFromReflectedAssembly<DeviceEventAttribute>(assembly, DeviceEventFunctions);
            LoadTypesWithAttributeFromReflectedAssembly<ClientEventAttribute>(assembly, ClientEventFunctions);
        }

        private static void LoadEnumTypes(Assembly assembly) {
            Type[] assemblyTypes = assembly.GetTypes();
            for (int i = 0; i < assemblyTypes.Length; i++) {
                Type type = assemblyTypes[i];
                if (!type.GetTypeInfo().IsEnum)
                    continue;
                EnumTypes.Add(type);
                // Matching uses the simple name only and ignores the namespace, so any number of
                // assemblies can each add a DeviceType or CapabilityId enum; such enums also stay
                // in EnumTypes.
                if (type.Name.Equals("DeviceType")) {
                    DeviceTypeEnumTypes.Add(type);
                }
                if (type.Name.Equals("CapabilityId")) {
                    CapabilityIdEnumTypes.Add(type);
                }
            }
        }

        /// <param name="assemblyVersions">Will only return assemblies with one of the specified version tags. If assemblyVersions is null or empty list, all versions are returned</param>
        internal static void GetProtocolAssemblies(DirectoryInfo[] paths, ref List<Assembly> assemblies, string searchPattern, List<VersionTagAttribute> assemblyVersions) {
            // Returns early on null or empty paths and leaves the caller's list unchanged.
            if (paths == null || paths.Length < 1)
                return;

            foreach (var searchPath in paths) {
                try {
                    // Searches the directory and all its subdirectories; if GetFiles throws, for
                    // example for a missing directory, the outer catch moves on to the next path,
                    // and any other exception inside the loop likewise drops the remaining files
                    // of this path.
                    var fileInfos = searchPath.GetFiles(searchPattern, SearchOption.AllDirectories);
                    if (fileInfos.Length < 1)
                        continue;
                    foreach (var boardAssemblyFile in fileInfos) {
                        Assembly boardAssembly;
                        try {
                            // Files that fail to load, such as native DLLs that throw
                            // BadImageFormatException, are skipped without notice.
                            boardAssembly = Assembly.LoadFrom(boardAssemblyFile.FullName);
                        } catch {
                            continue;
                        }
                        if (boardAssembly == null)
                            continue;

                        //filter assemblies on version
                        if (assemblyVersions != null && assemblyVersions.Count > 0) {
                            VersionTagAttribute[] versionTagAttributes = (VersionTagAttribute[])boardAssembly.GetCustomAttributes(typeof(VersionTagAttribute), false);
                            // While a filter is set, an assembly passes only with exactly one
                            // VersionTagAttribute whose Tag and Number both equal one requested
                            // entry; untagged or multiply tagged assemblies are dropped.
                            if (
                                 versionTagAttributes.Length != 1 ||
                                 !assemblyVersions.Where(x => x.Tag == versionTagAttributes[0].Tag && x.Number == versionTagAttributes[0].Number).Any())
                                continue;
                        }
                        // Checks against what the caller's list already holds, so repeated calls
                        // with overlapping paths add each assembly once.
                        if (assemblies.Contains(boardAssembly))
                            continue;
                        assemblies.Add(boardAssembly);
                    }
                } catch (Exception) {
                }
            }
        }

        private static void LoadTypesWithAttributeFromReflectedAssembly<T>(Assembly assembly, FunctionMap functionMap) {
            Type[] assemblyTypes = assembly.GetTypes();
            for (int i = 0; i < assemblyTypes.Length; i++) {
                Type type = assemblyTypes[i];
                // Attribute T must be declared on the type itself, since inherit is false, and the
                // type must strictly derive from DeviceFuncBase; a matching abstract class, or one
                // without a public parameterless constructor, makes CreateInstance throw out of
                // LoadAssembly.
                if (type.GetTypeInfo().GetCustomAttributes(typeof(T), false).ToArray().Length == 0)
                    continue;
                if (!type.GetTypeInfo().IsSubclassOf(typeof(DeviceFuncBase)))
                    continue;
                DeviceFuncBase funcDef = (DeviceFuncBase)Activator.CreateInstance(type);

                // Interface id and function id together form the key; the first definition seen
                // for a key wins, and later ones from this or other assemblies are dropped after
                // being constructed.
                uint key = FunctionMap.GetKey(funcDef.Func_InterfaceId, funcDef.Func_Id);

                if (functionMap.ContainsKey(key))
                    continue;
                functionMap.Add(key, funcDef);
            }
        }

        private static void LoadTraceChannelAssembly(Assembly assembly) {
            Type[] assemblyTypes = assembly.GetTypes();
            for (int i = 0; i < assemblyTypes.Length; i++) {
                Type type = assemblyTypes[i];

                // Only enums named exactly TraceChannel, in any namespace, are read.
                if (!type.Name.Equals("TraceChannel"))
                    continue;
                if (!type.GetTypeInfo().IsEnum)
                    continue;

                //get the description
                string description = "No Description";

                // Every channel gets the same placeholder description; GetFields also returns the
                // enum's instance backing field value__, which is skipped so only the named
                // members remain.
                FieldInfo[] fields = type.GetFields();
                for (int j = 0; j < fields.Length; j++) {
                    FieldInfo field = fields[j];
                    if (field.Name == "value__")
                        continue;

                    // Under default unchecked arithmetic the cast to uint wraps negatives, e.g. a
                    // member of -1 gives key 4294967295, while a member above int.MaxValue makes
                    // Convert.ToInt32 throw OverflowException.
                    int value = Convert.ToInt32(field.GetValue(null));
                    var name = field.Name;
                    uint key = (uint)value;

                    // The first channel registered for a key keeps its name, and later duplicates
                    // are ignored.
                    if (TraceChannels.ContainsKey(key))
                        continue;
                    TraceChannels.Add(key, new TraceChannelInfo(name, description));
                }
            }
        }

        private static void LoadVariableAssembly(Assembly assembly) {
            Type[] assemblyTypes = assembly.GetTypes();
            for (int i = 0; i < assemblyTypes.Length; i++) {
                Type type = assemblyTypes[i];

                // Only direct subclasses of VariableType pass, so a class deriving from such a
                // subclass fails this comparison and is skipped.
                if (type.GetTypeInfo().BaseType != typeof(VariableType))
                    continue;
                object assemblyTypeInstance = Activator.CreateInstance(type);
                if (!(assemblyTypeInstance is VariableType))
                    continue;
                VariableType variableDef = assemblyTypeInstance as VariableType;

                // Variables are keyed by Variable_Id, and the first definition for an id wins.
                if (Variables.ContainsKey(variableDef.Variable_Id))
                    continue;
                Variables.Add(variableDef.Variable_Id, variableDef);
            }
        }

        private static void LoadValueTypes(Assembly assembly, TypeCollection typeCollection) {
            Type[] assemblyTypes = assembly.GetTypes();
            for (int i = 0; i < assemblyTypes.Length; i++) {
                Type type = assemblyTypes[i];
                // Requires DataAttribute declared on the type itself and strict derivation from
                // DeviceValueType; unlike the other loaders there is no key check here, so what
                // happens to a repeated value type depends on TypeCollection.Add.
                if (type.GetTypeInfo().GetCustomAttributes(typeof(DataAttribute), false).ToArray().Length == 0)
                    continue;
                if (!type.GetTypeInfo().IsSubclassOf(typeof(DeviceValueType)))
                    continue;

                typeCollection.Add((DeviceValueType)Activator.CreateInstance(type));
            }
        }
    }
}
