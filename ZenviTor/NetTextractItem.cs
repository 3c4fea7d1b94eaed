/*
 * Holds a managed copy of one native item record; CaptureBinary creates one for each record in the
 * engine's buffer. Every field is copied in the constructor, so the object stays usable after the
 * buffer is freed.
 */
using System;

namespace ZenviTor
{
    public class NetTextractItem
    {
        public NetTextractItemType Type;
        public short OffsetX;
        public short OffsetY;
        public UInt16 FontIndex;
        public string FontName; /* PACKED ARRAY [1..17] OF CHAR; ... char* */
        public sbyte Ch; /* [-128..127] */
        public UInt32 Color; /* [0..69999999]; */
        public byte Pitch; /* Unsigned */
        public Int16 Spacing;
        public int IsExactSpacing;
        
        public unsafe NetTextractItem(TextractItem* txItem)
        {
            Type = (NetTextractItemType)txItem->Type;
            OffsetX = txItem->OffsetX;
            OffsetY = txItem->OffsetY;
            FontIndex = txItem->FontIndex;
            // Copying the name up to its terminator means FontName does not point into native
            // memory.
            FontName = new string(txItem->FontName);
            Ch = txItem->Ch;
            Color = txItem->Color;
            Pitch = txItem->Pitch;
            Spacing = txItem->Spacing;
            IsExactSpacing = txItem->IsExactSpacing;
        }
    }
}
