#!/usr/bin/env python3
"""Write the .resx files of BAR and GL with blank placeholders (and GL's My/Resources.Designer.vb).

The art of the first commit is missing: each key a form's designer code loads through
ComponentResourceManager, and each My.Resources name the code uses, gets a blank placeholder of
the type its caller casts to (16x16 transparent bitmap, 16x16 icon, an image list stream of blank
16x16 images as many as the designer names, an empty string, a silent WAV).
Run from the repository root: python3 tools/make_resx.py
"""
import base64, os, re, struct

PNG = 'iVBORw0KGgoAAAANSUhEUgAAABAAAAAQCAYAAAAf8/9hAAAAEklEQVR4nGNgGAWjYBSMAggAAAQQAAFVN1rQAAAAAElFTkSuQmCC'
ICO = base64.b64encode(bytes.fromhex('00000100010010100000010020006804000016000000')  # one 16x16 32-bit image
                       + struct.pack('<IiiHHIIiiII', 40, 16, 32, 1, 32, 0, 0x440, 0, 0, 0, 0) + bytes(0x440)).decode()
HEAD = '''<?xml version="1.0" encoding="utf-8"?>
<!-- Blank placeholders for the %s. -->
<root>
  <resheader name="resmimetype"><value>text/microsoft-resx</value></resheader>
  <resheader name="version"><value>2.0</value></resheader>
  <resheader name="reader"><value>System.Resources.ResXResourceReader, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
  <resheader name="writer"><value>System.Resources.ResXResourceWriter, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></resheader>
'''
B64 = 'mimetype="application/x-microsoft.net.object.bytearray.base64"'
SWF = 'System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089'


def image_stream(n):
    """A serialized ImageListStreamer: n blank 16x16 images, 24 bit, no mask, 4 to a row."""
    rows = (n + 3) // 4
    stride = 64 * 3
    bmp = struct.pack('<HIII', 0x4D42, 54 + stride * rows * 16, 0, 54) + \
        struct.pack('<IiiHHIIiiII', 40, 64, rows * 16, 1, 24, 0, 0, 0, 0, 0, 0) + bytes(stride * rows * 16)
    raw = struct.pack('<HHHHHHHIH4h', 0x4C49, 0x101, n, rows * 4, 4, 16, 16, 0xFFFFFFFF, 0x18, -1, -1, -1, -1) + bmp
    rle, i = bytearray(b'MSFt'), 0
    while i < len(raw):
        j = i
        while j < len(raw) and raw[j] == raw[i] and j - i < 255:
            j += 1
        rle += bytes((j - i, raw[i]))
        i = j
    lib, cls = SWF.encode(), b'System.Windows.Forms.ImageListStreamer'
    data = (b'\x00\x01\x00\x00\x00\xff\xff\xff\xff\x01\x00\x00\x00\x00\x00\x00\x00'
            + b'\x0c\x02\x00\x00\x00' + bytes([len(lib)]) + lib
            + b'\x05\x01\x00\x00\x00' + bytes([len(cls)]) + cls + b'\x01\x00\x00\x00\x04Data\x07\x02\x02\x00\x00\x00'
            + b'\x09\x03\x00\x00\x00\x0f\x03\x00\x00\x00' + struct.pack('<i', len(rle)) + b'\x02' + bytes(rle) + b'\x0b')
    return base64.b64encode(data).decode()


def entry(key, kind, extra=0):
    k = key.replace('&', '&amp;').replace('"', '&quot;').replace('<', '&lt;')
    if kind == 'string':
        return '  <data name="%s" xml:space="preserve"><value /></data>\n' % k
    if kind == 'wav':
        return '  <data name="%s" type="System.Resources.ResXFileRef, System.Windows.Forms"><value>blank.wav;System.IO.MemoryStream, mscorlib, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089</value></data>\n' % k
    if kind == 'stream':
        return '  <data name="%s" mimetype="application/x-microsoft.net.object.binary.base64"><value>%s</value></data>\n' % (k, image_stream(extra))
    t, v = ('System.Drawing.Icon', ICO) if kind == 'icon' else ('System.Drawing.Bitmap', PNG)
    return '  <data name="%s" type="%s, System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a" %s><value>%s</value></data>\n' % (k, t, B64, v)


def write(path, what, items):
    with open(path, 'w', encoding='utf-8', newline='\r\n') as f:
        f.write(HEAD % what + ''.join(entry(*i) for i in items) + '</root>\n')


def vb_files(src):
    for dp, dn, fn in os.walk(src):
        for f in sorted(fn):
            if f.lower().endswith('.vb'):
                p = os.path.join(dp, f)
                yield p, open(p, encoding='utf-8-sig', errors='replace').read()


CRM = re.compile(r'ComponentResourceManager\(GetType\(([A-Za-z0-9_]+)\)\)')
CALL = re.compile(r'(\w+)\s*\.Images\.SetKeyName\((\d+)|resources\.(GetObject|GetString)\("([^"]*)"\)(?:\s*,\s*([A-Za-z.]+)\))?')


def forms(src):
    """Each form's keys, with the folder of the .vb file named after its class."""
    keys, home = {}, {}
    for p, txt in vb_files(src):
        home.setdefault(os.path.basename(p)[:-3].lower(), os.path.dirname(p))
        parts = CRM.split(txt)
        for i in range(1, len(parts), 2):
            d = keys.setdefault(parts[i], {})
            for lst, idx, kind, key, cast in CALL.findall(parts[i + 1]):
                if lst:  # an image list: as many images as the designer names keys
                    s = lst + '.ImageStream'
                    if s in d:
                        d[s] = ('stream', max(d[s][1], int(idx) + 1))
                elif kind == 'GetString':
                    d[key] = ('string', 0)
                elif cast.endswith('ImageListStreamer'):
                    d[key] = ('stream', 0)
                else:
                    d[key] = ('icon' if cast.endswith('Icon') else 'image', 0)
    for cls, d in sorted(keys.items()):
        write(os.path.join(home[cls.lower()], cls + '.resx'), "images and texts the form's designer code loads",
              [(k, t, n) for k, (t, n) in d.items()])


def used(src, pattern):
    names = {}
    for p, txt in vb_files(src):
        if '/My/' not in p:
            for n in re.findall(pattern, txt):
                names.setdefault(n.lower(), n)
    return names


GLDESIGNER_HEAD = '''Option Strict On
Option Explicit On

' The resources of GL's screens: blank placeholders (My/Resources.resx) for the names the code uses.
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GL.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
'''
GLPROP = '''
        Friend ReadOnly Property %s() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("%s", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
'''


def main():
    forms('002_BAR/src')
    forms('003_GL/src')
    # GL: no My.Resources in the first commit; every name used is an image.
    gl = sorted(used('003_GL/src', r'My\.Resources\.(?:Resources\.)?(\w+)').values(), key=str.lower)
    os.makedirs('003_GL/src/My', exist_ok=True)
    write('003_GL/src/My/Resources.resx', 'images the code loads through My.Resources', [(n, 'image') for n in gl])
    with open('003_GL/src/My/Resources.Designer.vb', 'w', encoding='utf-8', newline='\r\n') as f:
        f.write(GLDESIGNER_HEAD + ''.join(GLPROP % (n, n) for n in gl) + '\n    End Module\n\nEnd Namespace\n')
    # BAR: My/Resources holds Resources, Audio and Icon; names as the code writes them.
    r = 'My\\.Resources\\.'
    bar = used('002_BAR/src', r + r'(?:Resources\.)?(\w+)')
    bar.pop('audio'), bar.pop('icon')
    write('002_BAR/src/My/Resources/Resources.resx', 'images and texts the code loads through My.Resources',
          [(n, 'string' if n.lower().startswith('msgstring') else 'image') for n in sorted(bar.values(), key=str.lower)])
    write('002_BAR/src/My/Resources/Audio.resx', 'sounds the code plays (silent)',
          [(n, 'wav') for n in sorted(used('002_BAR/src', r + r'Audio\.(\w+)').values(), key=str.lower)])
    write('002_BAR/src/My/Resources/Icon.resx', 'icons the code sets',
          [(n, 'icon') for n in sorted(used('002_BAR/src', r + r'Icon\.(\w+)').values(), key=str.lower)])
    with open('002_BAR/src/My/Resources/blank.wav', 'wb') as f:
        f.write(b'RIFF' + struct.pack('<I', 36) + b'WAVEfmt ' + struct.pack('<IHHIIHH', 16, 1, 1, 8000, 16000, 2, 16)
                + b'data' + struct.pack('<I', 0))


main()
