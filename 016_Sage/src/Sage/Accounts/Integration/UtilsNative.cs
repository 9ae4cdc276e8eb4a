/*
 * Turns native 32-bit standard-library containers into managed objects by reading raw memory. A
 * vector is walked from its begin address to its end address in fixed strides, and the strings
 * inside each element are read by stdStringToManagedString.
 */
using System;
using System.Collections.Generic;
using Sage.BankingCloud.Rules.Interfaces;

using EntityInfo = Sage.BankingCloud.Rules.Interfaces.EntityInfo;

namespace Sage.Accounts.Integration
{
    public partial class Utils
    {
        // Native layouts are those of the 32-bit host: pointers inside them are 4 bytes.
        private const int nativeEntityInfoSize = 128;
        private const int nativeColumnSize = 56;

        public unsafe static System.String stdStringToManagedString(std.NativeString* nativeString)
        {
            // The character count sits at byte 16 and the capacity at byte 20. With a capacity
            // below 16 the characters sit in the first 16 bytes of the object itself; otherwise
            // those bytes start with a pointer to them.
            UInt32 size = *(UInt32*)((IntPtr)nativeString + 16);
            UInt32 capacity = *(UInt32*)((IntPtr)nativeString + 20);

            sbyte* chars = capacity < 16 ? (sbyte*)nativeString : (sbyte*)*(UInt32*)nativeString;

            return new string(chars, 0, (int)size, System.Text.Encoding.Default);
        }

        public unsafe static IList<Column> NativeColumnsToManaged(std.ColumnVector* columnData)
        {
            List<Column> columns = new List<Column>();

            // Each 56-byte column holds two 24-byte strings at offsets 0 and 24, an int at 48, and
            // a byte at 52 that is read as true when non-zero.
            for (UInt32 column = *(UInt32*)columnData; column != *(UInt32*)((IntPtr)columnData + 4); column += nativeColumnSize)
            {
                columns.Add(new Column(stdStringToManagedString((std.NativeString*)column),
                                       stdStringToManagedString((std.NativeString*)(column + 24)),
                                       *(int*)(column + 48),
                                       *(Byte*)(column + 52) != 0));
            }

            return columns;
        }

        public unsafe static List<EntityInfo> NativeEntityInfoVectorToManagedEntityInfoList(std.EntityInfoVector* entityInfoVector)
        {
            List<EntityInfo> entities = new List<EntityInfo>();

            // This uses the same begin-to-end walk as the column loop, with 128-byte elements.
            for (UInt32 entity = *(UInt32*)entityInfoVector; entity != *(UInt32*)((IntPtr)entityInfoVector + 4); entity += nativeEntityInfoSize)
            {
                entities.Add(nativeEntityInfoToManagedEntityInfo((BankCloud.EntityInfo*)entity));
            }

            return entities;
        }
    }
}
