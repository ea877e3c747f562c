#!/usr/bin/env python3
"""Build steps of the site (run by Business.vbproj).

  sitebuild.py res STRINGS OUT.res   lays each chunk of STRINGS at its byte offset in one UTF-8
      blob (spaces elsewhere) and writes it as a .res file: the 32-byte empty entry, then one
      entry of type 101, name 101 (what TemplateControl.ReadStringResource finds).
  sitebuild.py compiled SRCDIR BINDIR  writes BINDIR/<type>.compiled for every class in namespace
      ASP that sets AppRelativeVirtualPath (and ASP.global_asax), as a precompiled site has them.

STRINGS holds records: a line "@@ <offset> <size> [note]" followed by the chunk's text (the line
break before the next record is not part of it); lines before the first record are comments.
"""
import glob, os, re, struct, sys


def read_chunks(path):
    chunks, cur = [], None
    with open(path, encoding='utf-8', newline='') as f:
        lines = f.read().split('\n')
    for line in lines:
        m = re.match(r'@@ (\d+) (\d+)\b', line)
        if m:
            cur = [int(m.group(1)), int(m.group(2)), []]
            chunks.append(cur)
        elif cur is not None:
            cur[2].append(line)
    return [(o, s, '\n'.join(t[:-1] if t and t[-1] == '' else t)) for o, s, t in chunks]


def res_entry(type_id, name_id, data, flags):
    head = struct.pack('<IIHHHHIHHII', len(data), 32, 0xFFFF, type_id, 0xFFFF, name_id,
                       0, flags, 0, 0, 0)
    return head + data + b'\0' * (-len(data) % 4)


def make_res(strings, out):
    chunks = read_chunks(strings)
    blob = bytearray(b' ' * max(o + s for o, s, _ in chunks))
    for o, s, text in chunks:
        data = text.encode('utf-8')
        if len(data) > s:
            sys.exit('%s: chunk @@ %d %d is %d bytes long' % (strings, o, s, len(data)))
        blob[o:o + len(data)] = data
    os.makedirs(os.path.dirname(os.path.abspath(out)), exist_ok=True)
    with open(out, 'wb') as f:
        f.write(res_entry(0, 0, b'', 0) + res_entry(101, 101, bytes(blob), 0x30))


def make_compiled(src, bindir):
    found = {'/Global.asax': ('8', 'ASP.global_asax'), '/App_Themes/Glass': ('3', 'ASP.Glass')}
    for path in glob.glob(os.path.join(src, '**', '*.vb'), recursive=True):
        rel = os.path.relpath(path, src).split(os.sep)
        if rel[0] in ('obj', 'bin'):
            continue
        cls = None
        with open(path, encoding='utf-8-sig') as f:
            for line in f:
                m = re.match(r'\s*(?:(?:Partial|Public|Friend|NotInheritable)\s+)*Class\s+(\w+)', line)
                if m:
                    cls = m.group(1)
                m = re.search(r'AppRelativeVirtualPath\s*=\s*"~(/[^"]+)"', line)
                if m and cls:
                    found[m.group(1)] = ('3', 'ASP.' + cls)
    want = {}
    for vpath, (kind, typ) in sorted(found.items()):
        want[typ + '.compiled'] = ('<?xml version="1.0" encoding="utf-8"?>\n<preserve resultType="%s" '
                                   'virtualPath="%s" assembly="Business" type="%s" />\n' % (kind, vpath, typ))
    # Only stale files go and only changed ones are written: a running site reads them.
    for old in glob.glob(os.path.join(bindir, '*.compiled')):
        if os.path.basename(old) not in want:
            os.remove(old)
    for name, text in want.items():
        path = os.path.join(bindir, name)
        if not os.path.exists(path) or open(path, encoding='utf-8').read() != text:
            with open(path, 'w', encoding='utf-8') as f:
                f.write(text)

if __name__ == '__main__':
    {'res': make_res, 'compiled': make_compiled}[sys.argv[1]](sys.argv[2], sys.argv[3])
