/*
 * Converts native accounts data into managed values: native strings to System.String, accounts day
 * numbers to and from DateTime, and a native EntityInfo to the managed EntityInfo. The entity
 * conversion reads fields at fixed byte offsets, so it depends on the native structure's exact
 * layout.
 */
using System;
using Sage.BankingCloud.Rules.Interfaces;
using BankCloud;

using EntityInfo = Sage.BankingCloud.Rules.Interfaces.EntityInfo;
using assembly = sg50BankCloud.CSGAssembly;

namespace Sage.Accounts.Integration
{
    public partial class Utils
    {
        /// <summary>
        /// An empty native string maps to String.Empty without calling the converter.
        /// </summary>
        public unsafe static System.String nativeStringToManagedString(CSGString* nativeString)
        {
            System.String managedString;

            if (assembly.CSGString_isEmpty(nativeString) != 0)
            {
                managedString = System.String.Empty;
            }
            else
            {
                managedString = new string(CSGString.GetCStringConvert(nativeString));
            }

            return managedString;
        }


        /// <summary>
        /// Counts whole days from the base day of 31 Dec 1969, and any time of day is discarded. A
        /// value 1.75 days after the base becomes 1. The UInt16 cast keeps only the low 16 bits, so
        /// counts above 65535 wrap.
        /// </summary>
        public static UInt16 managedDateToAccountsDate(DateTime dateTime)
        {
            UInt16 accountsDate;

            DateTime staticDatePoint = new DateTime(1969, 12, 31);

            TimeSpan sinceDatePoint = dateTime - staticDatePoint;

            accountsDate = (UInt16)((UInt32)sinceDatePoint.TotalDays);

            return accountsDate;
        }



        /// <summary>
        /// Inverse of managedDateToAccountsDate: 0 gives the base day itself, and the result is
        /// always at midnight.
        /// </summary>
        public static DateTime accountsDateToManagedDate(UInt16 dateTime)
        {
            DateTime managedDate; 

            DateTime staticDatePoint = new DateTime(1969, 12, 31);


            managedDate = staticDatePoint.AddDays((UInt32)dateTime);
            return managedDate;
        }


        /// <summary>
        /// The four strings sit at offsets 0, 24, 48 and 72. Offset 48 is DisplayName and 72 is
        /// DisplayMember. The flags are single bytes where any nonzero value means true. Every
        /// offset must change together with the native layout.
        /// </summary>
        public unsafe static EntityInfo nativeEntityInfoToManagedEntityInfo(BankCloud.EntityInfo* entityInfo)
        {
            EntityInfo managedEntityInfo = new EntityInfo();

            managedEntityInfo.EntityID = stdStringToManagedString((std.NativeString*)((IntPtr)entityInfo));
            managedEntityInfo.TypeName = stdStringToManagedString((std.NativeString*)((IntPtr)entityInfo + 24));
            managedEntityInfo.DisplayMember = stdStringToManagedString((std.NativeString*)((IntPtr)entityInfo + 72));
            managedEntityInfo.DisplayName = stdStringToManagedString((std.NativeString*)((IntPtr)entityInfo + 48));
            managedEntityInfo.IsExclusive = ((*(Byte*)((IntPtr)entityInfo + 108)) != 0);
            managedEntityInfo.IsMandatory = ((*(Byte*)((IntPtr)entityInfo + 109)) != 0);
            managedEntityInfo.IsDropDown = ((*(Byte*)((IntPtr)entityInfo + 110)) != 0);
            managedEntityInfo.AllowPaging = ((*(Byte*)((IntPtr)entityInfo + 124)) != 0);
            managedEntityInfo.UseAdvancedSelection = ((*(Byte*)((IntPtr)entityInfo + 125)) != 0);


            std.ColumnVector* columnData;
            columnData = (std.ColumnVector*)((IntPtr)entityInfo + 96);

            // Compares the vector's first two 4-byte words and converts only when they differ.
            // Otherwise DisplayColumns keeps its default.
            if (*(int*)columnData != *(int*)((IntPtr)columnData + 4))
            {

                managedEntityInfo.DisplayColumns = NativeColumnsToManaged(columnData);
            }

            std.EntityInfoVector* relatedEntities;
            relatedEntities = (std.EntityInfoVector*)((IntPtr)entityInfo + 112);

            // The same two-word test guards RelatedEntities.
            if (*(int*)relatedEntities != *(int*)((IntPtr)relatedEntities + 4))
            {
                managedEntityInfo.RelatedEntities = NativeEntityInfoVectorToManagedEntityInfoList(relatedEntities);
            }



            return managedEntityInfo;
        }
    }
}
