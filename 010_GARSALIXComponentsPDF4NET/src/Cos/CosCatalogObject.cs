using System;
using GARSALIX.Components.PDF4NET.Security;

namespace GARSALIX.Components.PDF4NET.Cos
{
    /// <summary>
    /// Catalog object that orders its traversal so the /Pages entry is always handled before any
    /// other key.
    /// </summary>
    internal class CosCatalogObject : PDFCosObject
    {
        internal CosCatalogObject()
            : base()
        {
        }

        internal CosCatalogObject(PDFDictionary dictionary)
            : base(dictionary)
        {
        }

        /// <summary>
        /// Assigns object IDs depth-first through nested dictionaries and arrays and returns the
        /// next unassigned ID. For example, starting at 5 with two new child objects returns 7,
        /// assuming each child takes one ID.
        /// </summary>
        internal override long AssignDictionaryObjectIDs(PDFDictionary dic, CosSaveSession sessions, long firstUnassignedObjID)
        {
            string[] keys = dic.Keys;
            // IndexOf returns -1 when /Pages is absent, and 0 when it is already first. Neither
            // case swaps, because of the test below.
            int pageIdx = Array.IndexOf(keys, "/Pages");

            // we must assign an object id to pages key first if it exists in dictionary
            //   so that all kids objects have object id greater than parent (pages node)
            if (pageIdx > 0)
            {
                // Swapping with slot 0 keeps every other key, but the key that was first moves to
                // /Pages' old position.
                string tmp = keys[0];
                keys[0] = "/Pages";
                keys[pageIdx] = tmp;
            }

            // need to cycle through all object references contained in this
            //   dictionary and assign a unique object ID
            foreach (string key in keys)
            {
                PDFCosObject chObj = dic.GetCosObject(key, (PDFCosObject)null);

                if (chObj != null)
                {
                    firstUnassignedObjID = chObj.AssignObjectID(sessions, firstUnassignedObjID);
                }
                else
                {
                    // object is not COS object butis a dictionary so may contain some 
                    //  COS object somewhere so lets search folder to be safe
                    PDFDictionary chDic = dic.GetDictionary(key, (PDFDictionary)null);

                    if (chDic != null)
                    {
                        firstUnassignedObjID = AssignDictionaryObjectIDs(chDic, sessions, firstUnassignedObjID);
                    }
                    else
                    {
                        PDFArray array = dic.GetArray(key, (PDFArray)null);
                        if (array != null)
                            firstUnassignedObjID = AssignArrayObjectIDs(array, sessions, firstUnassignedObjID);
                    }
                }
            }

            return firstUnassignedObjID;
        }

        /// <summary>
        /// Writes the catalog's reachable COS objects in the same /Pages-first order used for ID
        /// assignment.
        /// </summary>
        internal override void SaveDictionary(PDFDictionary dictionary, CosSaveSession sessions, PDFSecurityManager securityManager)
        {
            // The /Type entry is set before the keys are read, so it is part of this traversal.
            dictionary.GetString("/Type", "");

            string[] keys = dictionary.Keys;
            int pageIdx = Array.IndexOf(keys, "/Pages");

            // process the /Pages entry first
            if (pageIdx > 0)
            {
                string tmp = keys[0];
                keys[0] = "/Pages";
                keys[pageIdx] = tmp;
            }

            // need to cycle through all object references contained in this
            //   dictionary and write the actual dictionary object
            foreach (string key in keys)
            {
                PDFCosObject chObj = dictionary.GetCosObject(key, (PDFCosObject)null);

                if (chObj != null)
                {
                    // write the actual embedded object
                    chObj.Save(sessions, securityManager, 0);
                }
                else
                {
                    // object is not COS object butis a dictionary so may contain some 
                    //  COS object somewhere so lets search folder to be safe
                    PDFDictionary chDic = dictionary.GetDictionary(key, (PDFDictionary)null);

                    if (chDic != null)
                    {
                        SaveDictionary(chDic, sessions, securityManager);
                    }
                    else
                    {
                        PDFArray array = dictionary.GetArray(key, (PDFArray)null);
                        if (array != null)
                            SaveArray(array, sessions, securityManager);
                    }
                }
            }
        }

        /// <summary>
        /// Same /Pages-first traversal as the writer above, but calls the single-argument overloads
        /// that take only the session.
        /// </summary>
        internal override void SaveDictionaryXref(PDFDictionary dictionary, CosSaveSession sessions)
        {
            dictionary.GetString("/Type", "");

            string[] keys = dictionary.Keys;
            int pageIdx = Array.IndexOf(keys, "/Pages");

            // process the /Pages entry first
            if (pageIdx > 0)
            {
                string tmp = keys[0];
                keys[0] = "/Pages";
                keys[pageIdx] = tmp;
            }

            // need to cycle through all object references contained in this
            // dictionary and write the actual dictionary object
            foreach (string key in keys)
            {
                PDFCosObject chObj = dictionary.GetCosObject(key, (PDFCosObject)null);

                if (chObj != null)
                {
                    // write the actual embedded object
                    chObj.SaveXref(sessions);
                }
                else
                {
                    // object is not COS object butis a dictionary so may contain some 
                    //  COS object somewhere so lets search folder to be safe
                    PDFDictionary chDic = dictionary.GetDictionary(key, (PDFDictionary)null);

                    if (chDic != null)
                    {
                        SaveDictionaryXref(chDic, sessions);
                    }
                    else
                    {
                        PDFArray array = dictionary.GetArray(key, (PDFArray)null);
                        if (array != null)
                            SaveArrayXref(array, sessions);
                    }
                }
            }
        }




    }
}
