#!/usr/bin/env python3
"""Writes a Win32 .res file that holds the page's static markup as resource type 0xEBB, ID 101,
where ASP.NET's ReadStringResource looks for it.

Usage: make_res.py <markup text file> <output .res file>
"""
import struct
import sys


def entry(res_type, res_id, data, memory_flags):
    header = struct.pack("<II", len(data), 32)
    header += struct.pack("<HHHH", 0xFFFF, res_type, 0xFFFF, res_id)
    header += struct.pack("<IHHII", 0, memory_flags, 0, 0, 0)
    return header + data + b"\0" * (-len(data) % 4)


def main(source, target):
    with open(source, "rb") as f:
        markup = f.read()
    with open(target, "wb") as f:
        f.write(entry(0, 0, b"", 0))
        f.write(entry(0xEBB, 101, markup, 0x30))


if __name__ == "__main__":
    main(sys.argv[1], sys.argv[2])
