using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
using SharpLibrary.General;

namespace SharpLibrary.WinControls
{
    public class AutoApendComboBox : AutoCompleteComboBox
    {
        private const int DEFAULT_MAX_ITEMS = 30;
        /// <summary>
        /// The DefaultValue attribute takes this name as text, and it matches the
        /// Registry.CurrentUser default of registryHive.
        /// </summary>
        private const string DEFAULT_REGISTRY_HIVE = "CurrentUser";

        /// <summary>
        /// We cache this value because Items.Add does not support "adding" items
        /// because this method triggers SelectedIndexChanged and the system is unstable
        /// when it is added while registry enumeration is in progress!!!!
        /// </summary>
        private bool needToLoadItems;
        /// <summary>
        /// This is set only after a completed load, so a control that never loaded its category
        /// never writes to the registry.
        /// </summary>
        private bool needToSaveItems;

        public AutoApendComboBox()
        {
        }

        /// <summary>
        /// The items are written back only on an explicit dispose.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
            if (disposing)
            {
                SaveItems();
            }
        }

        protected override void OnValidated(EventArgs e)
        {
            base.OnValidated(e);

            // Validation can arrive during teardown, and then the list is left untouched.
            if (IsDisposed)
            {
                return;
            }

            // Place the new string at the top of the list
            string item = Text;

            // Empty text is never added to the list.
            if (item == string.Empty)
            {
                return;
            }
            
            int index   = Items.IndexOf(item); 

            if (index == -1)
            {
                Items.Insert(0, item);
                // Text is assigned again because inserting or removing items can change the edit
                // text.
                Text = item;
            }
            else if (index != 0)
            {
                MoveItemToTop(index);
                Text = item;
            }
        }

        /// <summary>
        /// A load requested before the handle existed runs here.
        /// </summary>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated (e);

            if(needToLoadItems)
            {
                LoadItems();
            }
        }

        /// <summary>
        /// MaxItems property
        /// </summary>
        /// <remarks>
        /// Maximum number of items to retrieve from the registry. 
        /// </remarks>
        [
        Category("ComboBox Properties"),
        Localizable (true),                                        
        Description("The maximum number of items that can be loaded from or saved to the registry"),
        DefaultValue (DEFAULT_MAX_ITEMS)
        ]
        public int MaxItems
        {
            get{return maxItems;}
            // Values below 1 are ignored.
            set{if(value >= 1){maxItems = value;}}
        }

        /// <summary>
        /// RegistryHive property
        /// </summary>
        /// <remarks>
        /// The registry hive under which the control looks for its category
        /// </remarks>
        [
        Category("ComboBox Properties"),
        Localizable (true),                                            
        Browsable (false),
        DefaultValue (typeof(RegistryKey), DEFAULT_REGISTRY_HIVE),
        Description("The Registry hive where to save the combo box items"),
        DesignerSerializationVisibility (DesignerSerializationVisibility.Content)
        ]
        public RegistryKey RegistryHive
        {
            get{return registryHive;}
        }

        /// <summary>
        /// CategoryName property
        /// </summary>
        /// <remarks>
        /// This is a unique key where 
        /// all combo box items will be saved/restored from
        /// </remarks>
        [
        Category("ComboBox Properties"),
        Localizable (true),                                        
        Description("The user's defined category name where to save to " +
         "and load from the combo box items"),
        ]
        public string CategoryName
        {
            get{return categoryName;}
            // Null and empty values are ignored, so this property cannot clear the category.
            // ResetCategoryName is the designer's way to clear it.
            set{if(value != string.Empty && value !=null) categoryName  = value;}
        }

        /// <summary>
        /// The designer finds ShouldSerialize and Reset methods by name through reflection.
        /// </summary>
        private bool ShouldSerializeCategoryName()
        {
            return (categoryName != string.Empty);
        }

        private void ResetCategoryName()
        {
            categoryName = string.Empty;
        }

        /// <summary>
        /// To help modify the editable properties
        /// </summary>
        /// <param name="registryHive"></param>
        /// <param name="categoryName"></param>
        /// <param name="maxItems"></param>
        public void SetAutoApend(RegistryKey registryHive, string categoryName, int maxItems)
        {
            // These fields are assigned directly, without the checks made by the MaxItems and
            // CategoryName setters.
            this.registryHive   = registryHive;
            this.categoryName   = categoryName;
            this.maxItems       = maxItems;
            
            LoadItems();
        }

        public void SetAutoApend(string categoryName, int maxItems)
        {
            this.categoryName   = categoryName;
            this.maxItems       = maxItems;
            
            LoadItems();
        }

        public void SetAutoApend(string categoryName)
        {
            this.categoryName   = categoryName;
            LoadItems();
        }

        public void InsertOnTop(string item)
        {
            // Place the new string at the top of the list
            if (item == string.Empty)
            {
                return;
            }
            
            // An existing entry is moved instead of duplicated. Unlike OnValidated, Text is left
            // unchanged.
            int index = Items.IndexOf(item);

            if (index != -1)
            {
                MoveItemToTop(index);
                return;
            }

            Items.Insert(0, item);
        }
        
        /// <summary>
        /// Loads predefined string array values from the registry under the category name
        /// </summary>
        private void LoadItems()
        {
            // Without a category there is nothing to load, and no load is marked as pending.
            if (categoryName == string.Empty || categoryName == null)
            {
                return;
            }

            // The flag is set before the handle check so that OnHandleCreated repeats the load
            // later.
            needToLoadItems = true;

            if (!IsHandleCreated)
            {
                return;
            }

            // A load replaces the whole list and clears the edit text.
            Items.Clear();
            Text = string.Empty;
            string count    = string.Empty;
            
            count = RegistryUtil.ReadFromRegistry(
                    registryHive, 
                    categoryName, 
                    "Count", 
                    count);

            int nItems = 0;

            // A missing Count value means no items. Convert.ToInt32 throws a FormatException on
            // text that is not a number.
            if (count != string.Empty)
            {
                nItems = Convert.ToInt32(count);
            }

            // Loop until there are no more items or if we exceed the maximum
            for (int i = 0;i < nItems; i++)
            {
                // Read each item from the registry 
                string item = string.Empty;
                // The values are named "Item 0", "Item 1", and so on, the same names SaveItems
                // writes.
                item = RegistryUtil.ReadFromRegistry(
                    registryHive, 
                    categoryName, 
                    "Item " + i, 
                    item);
                
                // Add the item to the list box
                if ((item != string.Empty) || (item == null))
                {
                    Items.Add(item);
                }

                // Watch out for infinite loops...
                if(i > maxItems) 
                {
                    break;
                }
            }

            if (Items.Count > 0)
            {
                // The first entry, which is the most recent, is shown after loading.
                SelectedIndex = 0;
            }

            needToLoadItems     = false;
            needToSaveItems     = true;
        }

        private void SaveItems()
        {
            if(!needToSaveItems)
            {
                return;
            }

            if (categoryName == string.Empty || categoryName == null)
            {
                return;
            }
            // Save the count
            string count    = Items.Count.ToString();

            // Save the count
            RegistryUtil.WriteToRegistry(
                        registryHive, 
                        categoryName, 
                        "Count", 
                        count);

            // Save each item to the registry if we don't exceed the maximum
            for (int i = 0; i < Items.Count; i++)
            {
                string item = GetItemText(Items[i]); 
                 
                RegistryUtil.WriteToRegistry(
                    registryHive, 
                    categoryName, 
                    "Item " + i, 
                    item);
              
                if (i > maxItems)
                {
                    return;
                }
            }
        }

        private void MoveItemToTop(int index)
        {
            // An index beyond the list is ignored. Moving index 0 leaves the order unchanged.
            if (index < Items.Count)
            {
                object obj = Items[index];
                Items.RemoveAt(index);
                Items.Insert(0, obj);
            }
        }

        // *********************************************************************
        //                            Fields				
        // *********************************************************************
        /// <summary>
        /// The registry hive under which the form's category name will be searched
        /// </summary>
        private string categoryName     = string.Empty;
        private RegistryKey registryHive = Registry.CurrentUser;
        private int maxItems            = DEFAULT_MAX_ITEMS;
    }
}
