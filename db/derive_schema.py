#!/usr/bin/env python3
"""Derives the tables and columns the code uses from its own SQL and row uses, and writes
db/schema/10_DBIBS.sql, 20_KAIBS.sql and 40_SDS.sql from them. Run from the checkout's root:
  python3 db/derive_schema.py > /tmp/tables.json && python3 db/derive_schema.py --sql /tmp/tables.json

Statements are the string literals of a logical VB line (joined by continuations), and of the
lines that append to it (&=, x = x & ..., .Append). Columns: INSERT lists, CREATE/ALTER TABLE
definitions, identifiers of single-table statements and of single-table subqueries,
alias-qualified names, and row("X") keys whose receiver names the table (dtKASFIT, a row taken
from it) or sits in a method that selects * from one table. Types come from the code's own DDL,
then from names and uses (SUM, comparisons with numbers, CDate/CInt of a row value ...)."""
import glob
import json
import re
import sys
from collections import defaultdict

SRC = ['002_BAR/src', '003_GL/src', '016_zalravo/src']
AMBIG = []  # (tables, unqualified names) of statements over several tables
KEYWORDS = set('''SELECT FROM WHERE AND OR NOT IN IS NULL LIKE BETWEEN ORDER BY GROUP HAVING AS ON JOIN LEFT RIGHT
INNER OUTER FULL CROSS UNION ALL DISTINCT INSERT INTO VALUES UPDATE SET DELETE CREATE TABLE ALTER ADD MODIFY DROP
PRIMARY KEY CONSTRAINT ASC DESC CASE WHEN THEN ELSE END EXISTS ANY SOME NVL DECODE SUM COUNT MAX MIN AVG TO_CHAR
TO_DATE TO_NUMBER SUBSTR TRIM LTRIM RTRIM UPPER LOWER SYSDATE DUAL ROWNUM TRUNC ROUND LENGTH INSTR REPLACE
NEXTVAL CURRVAL CAST CHAR VARCHAR VARCHAR2 NUMBER NUMERIC DATE DATETIME CLOB BLOB INTEGER INT FOR NOWAIT
COALESCE ABS MOD CONCAT LPAD RPAD NVL2 MINUS INTERSECT WITH OVER PARTITION ROW_NUMBER DENSE_RANK RANK ESCAPE
LISTAGG WITHIN SYSTIMESTAMP ADD_MONTHS LAST_DAY MONTHS_BETWEEN GREATEST LEAST SIGN CEIL FLOOR POWER SQRT
EXTRACT YEAR MONTH DAY INDEX UNIQUE DEFAULT CHR ASCII INITCAP TRANSLATE REGEXP_LIKE REGEXP_REPLACE NOCOPY
TOP LIMIT OFFSET ROWID LEVEL CONNECT PRIOR START IFNULL ISNULL GETDATE CONVERT DATEADD DATEDIFF FETCH FIRST
ROWS ONLY NEXT BYTE NOCACHE NOMAXVALUE INCREMENT SEQUENCE VIEW COMMENT COLUMN RENAME TO TABLESPACE USING
TRUE FALSE NULLS LAST IIF DBMS_LOB EMPTY_CLOB EMPTY_BLOB UTL_RAW CAST_TO_RAW'''.split())
TABLE = re.compile(r'^(?!ORDER$)(KA|GL|GE|FI|AD|DR|OKA|BB|CT|BV_|XI|OR[A-Z]|AL[A-Z])[A-Z0-9_$#]*$')
SQLSTART = re.compile(r'^\s*\(?\s*(SELECT|INSERT|UPDATE|DELETE|CREATE\s+TABLE|ALTER\s+TABLE|WITH)\b', re.I)
LIT = re.compile(r'"((?:[^"]|"")*)"')
KEYUSE = re.compile(r'(?:\(|\.Item\(|Cells\(|Columns\(|Fields\()\s*"([A-Z][A-Z0-9_]*)"\s*\)')
METHOD = re.compile(r'^\s*(?:(?:Public|Private|Friend|Protected|Shared|Overrides|Overloads|Async)\s+)*(Sub|Function)\s', re.I)


def logical_lines(text):
    buf = ''
    for line in text.splitlines():
        code = strip_comment(line).rstrip()
        buf += ' ' + code
        if code.endswith(' _') or code.endswith('&') or code.endswith(',') or code.endswith('('):
            buf = buf[:-1] if code.endswith('_') else buf
            continue
        yield buf
        buf = ''
    if buf:
        yield buf


def strip_comment(line):
    quote = False
    for i, ch in enumerate(line):
        if ch == '"':
            quote = not quote
        elif ch == "'" and not quote:
            return line[:i]
    return line


def literal_sql(line):
    """The SQL text of a line: literals joined, expressions between them as ?."""
    parts, last = [], None
    for m in LIT.finditer(line):
        if last is not None and line[last:m.start()].strip(' &+_') != '':
            parts.append(' ? ')
        parts.append(m.group(1).replace('""', '"'))
        last = m.end()
    return ''.join(parts)


def statements(text):
    """Yields (method index, sql) for each SQL statement of a file."""
    cur, method = None, 0
    text = re.sub(r'<!\[CDATA\[(.*?)\]\]>', lambda m: '"' + m.group(1).replace('"', '""') + '"', text, flags=re.S)
    for line in logical_lines(text):
        if METHOD.match(line):
            method += 1
        if not LIT.search(line) or line.strip().startswith('#'):
            continue
        sql = literal_sql(line)
        appends = re.search(r'&=|\.Append(Line)?\(|^\s*(\w+)\s*=\s*\1\s*&', line.strip(), re.I)
        if SQLSTART.match(sql) and not (appends and cur):
            if cur:
                yield cur
            cur = (method, sql)
        elif cur and appends:
            cur = (cur[0], cur[1] + ' ' + sql)
        elif cur:
            yield cur
            cur = None
    if cur:
        yield cur


def analyse(sql, tables, coldefs):
    s = re.sub(r"'(?:[^']|'')*'", " 'S' ", sql.upper())
    s = re.sub(r'\b(FROM|JOIN|INTO|UPDATE|TABLE)\s+\?\s*\.?\s*(?=[A-Z])', r'\1 ', s.replace('"', ''))
    refs = {}  # alias or name -> table
    found = []
    for m in re.finditer(r'\b(FROM|JOIN|INTO|UPDATE|DELETE\s+FROM|DELETE|TABLE)\s+((?:[A-Z0-9_$#]+\.)?[A-Z0-9_$#]+(?:\s+[A-Z_][A-Z0-9_]*)?'
                         r'(?:\s*,\s*(?:[A-Z0-9_$#]+\.)?[A-Z0-9_$#]+(?:\s+[A-Z_][A-Z0-9_]*)?)*)', s):
        for item in m.group(2).split(','):
            words = item.split()
            name = words[0].split('.')[-1]
            if not TABLE.match(name):
                continue
            found.append(name)
            refs[name] = name
            if len(words) > 1 and words[1] not in KEYWORDS:
                refs[words[1]] = name
            if m.group(1) != 'FROM' and m.group(1) != 'JOIN':
                break
    if not found:
        return None
    tset = sorted(set(found))
    for t in tset:
        tables[t]['uses'] += 1
    # CREATE TABLE / ALTER TABLE ... ADD / MODIFY: definitions
    m = re.match(r'\s*CREATE\s+TABLE\s+(?:\w+\.)?(\w+)\s*\((.*)\)\s*$', s, re.S)
    if m:
        for part in split_top(m.group(2)):
            w = part.split()
            if not w:
                continue
            if w[0] == 'CONSTRAINT' and 'PRIMARY' in w:
                tables[m.group(1)]['pk'] = re.findall(r'\w+', part[part.index('(') + 1:])
            elif w[0] not in ('CONSTRAINT', 'PRIMARY') and len(w) > 1:
                coldefs[m.group(1)][w[0]] = ' '.join(w[1:])
        return tset
    m = re.match(r'\s*ALTER\s+TABLE\s+(?:\w+\.)?(\w+)\s+(ADD|MODIFY)\s*\(?\s*(\w+)\s+([A-Z0-9]+(?:\s*\([0-9, ]+\))?)', s)
    if m:
        coldefs[m.group(1)].setdefault(m.group(3), m.group(4))
        return tset
    m = re.match(r'\s*INSERT\s+INTO\s+(?:\w+\.)?(\w+)\s*\(([^)]*)\)', s)
    if m:
        for c in re.findall(r'[A-Z_][A-Z0-9_]*', m.group(2)):
            tables[m.group(1)]['cols'][c] += 1
    body = re.sub(r'\bAS\s+[A-Z_][A-Z0-9_]*', ' ', s)
    body = re.sub(r'(\S+)\s+(?!FROM\b|AND\b|OR\b)([A-Z_][A-Z0-9_]*)\s*(?=,|\bFROM\b)',
                  lambda m: m.group(0) if m.group(1) in ('SELECT', 'DISTINCT', ',') or m.group(1).endswith(',')
                  else m.group(1) + ' ', body)
    for q, c in re.findall(r'\b([A-Z_][A-Z0-9_$#]*)\.([A-Z_][A-Z0-9_]*)\b', body):
        if q in refs and c not in KEYWORDS:
            tables[refs[q]]['cols'][c] += 1
    body = re.sub(r'\b[A-Z_][A-Z0-9_$#]*\.[A-Z_][A-Z0-9_]*\b', ' ', body)
    for lst, t in re.findall(r'SELECT\s+(?:DISTINCT\s+)?((?:(?!SELECT\b)[^()]|\([^()]*\))*?)\s+FROM\s+(?:\w+\.)?(\w+)'
                             r'(?:\s+(?!WHERE\b|ORDER\b|GROUP\b)\w+)?\s*(?:WHERE\b|ORDER\b|GROUP\b|\)|$)', body):
        if t in tables and len(tset) > 1:
            for c in re.findall(r'(?<![\w.:@])([A-Z_][A-Z0-9_]*)\b(?!\s*\()', lst):
                if c not in KEYWORDS and c not in refs:
                    tables[t]['cols'][c] += 1
    if len(tset) > 1:
        AMBIG.append((tset, sorted(set(re.findall(r'(?<![\w.:@])([A-Z_][A-Z0-9_]*)\b(?!\s*\()', body)) - KEYWORDS - set(refs))))
    if len(tset) == 1:
        t = tset[0]
        for c in re.findall(r'(?<![\w.:@])([A-Z_][A-Z0-9_]*)\b(?!\s*\()', body):
            if c not in KEYWORDS and c not in refs:
                tables[t]['cols'][c] += 1
        for c in re.findall(r'\b(?:SUM|MAX|MIN|AVG)\s*\(\s*([A-Z_][A-Z0-9_]*)\s*\)', body):
            tables[t]['num'].add(c)
        for c in re.findall(r'\b([A-Z_][A-Z0-9_]*)\s*(?:[<>=]+|\bLIKE)\s*\'S\'', body):
            tables[t]['str'].add(c)
        for c in re.findall(r'\b([A-Z_][A-Z0-9_]*)\s*(?:[<>=]+)\s*-?\d', body):
            tables[t]['num'].add(c)
        for c in re.findall(r'\b([A-Z_][A-Z0-9_]*)\s*[<>=]+\s*(?:TO_DATE|SYSDATE|TRUNC\s*\(\s*SYSDATE)|TRUNC\s*\(\s*([A-Z_][A-Z0-9_]*)\s*\)', body):
            tables[t]['date'].update(x for x in c if x)
        kind = 'keys' if re.match(r'\s*(UPDATE|DELETE)\b', s) else 'skeys' if re.search(r'SELECT\s+\*\s+FROM', s) else None
        if kind:
            where = body.split('WHERE', 1)[1] if 'WHERE' in body else ''
            found = sorted({c for c in re.findall(r'\b([A-Z_][A-Z0-9_]*)\s*=\s*(?:\?|\'S\'|-?\d)', where)
                            if c not in KEYWORDS and not NOKEY_RE.match(c)})
            if found:
                tables[t]['ksets'].append(found)
    return tset


def owner(expr, names):
    """The table whose name an expression's identifiers carry (dtKASFIT, Tables("KASFIT"))."""
    up = expr.upper()
    for n in names:
        if n in up and len(n) > 3:
            return n
    return None


def split_top(text):
    parts, depth, start = [], 0, 0
    for i, ch in enumerate(text):
        depth += (ch == '(') - (ch == ')')
        if ch == ',' and depth == 0:
            parts.append(text[start:i])
            start = i + 1
    parts.append(text[start:])
    return [p.strip() for p in parts]


def main():
    tables = defaultdict(lambda: {'uses': 0, 'cols': defaultdict(int), 'ksets': [], 'num': set(),
                                  'str': set(), 'date': set(), 'rowkeys': defaultdict(int), 'files': set()})
    coldefs = defaultdict(dict)
    for d in SRC:
        for f in sorted(glob.glob(d + '/*.vb')):
            text = open(f, encoding='utf-8', errors='replace').read()
            star = defaultdict(set)  # method -> tables selected with *
            for method, sql in statements(text):
                ts = analyse(sql, tables, coldefs)
                if ts:
                    for t in ts:
                        tables[t]['files'].add(f.split('/')[0])
                    if re.search(r'SELECT\s+(\w+\.)?\*\s+FROM', sql, re.I) and len(ts) == 1:
                        star[method].add(ts[0])
            names = sorted(tables, key=len, reverse=True)
            rowvars = {}
            for var, expr in re.findall(r'(?:Dim\s+|Each\s+)?(\w+)(?:\s+As\s+[\w.]+)?\s*(?:=|\bIn\b)\s*([\w.()"]+)', text):
                hit = owner(expr, names)
                if hit:
                    rowvars[var.upper()] = hit
            keys, method = defaultdict(set), 0
            for line in text.splitlines():
                if METHOD.match(line):
                    method += 1
                code = strip_comment(line)
                for m in KEYUSE.finditer(code):
                    recv = re.search(r'[\w.()"]*$', code[:m.start()]).group(0)
                    t = owner(recv, names) or rowvars.get(re.match(r'\w*', recv).group(0).upper())
                    if t:
                        tables[t]['rowkeys'][m.group(1)] += 1
                        conv = re.search(r'\b(CDate|CInt|CLng|CDbl|CDec|iBSInt|iBSDbl|iBSDec|telleRioInt|telleRioDbl)\(\s*[\w.()"]*$',
                                         code[:m.start()])
                        if conv:
                            tables[t]['date' if conv.group(1) == 'CDate' else 'num'].add(m.group(1))
                    else:
                        keys[method].add(m.group(1))
            for method, ks in keys.items():
                if len(star.get(method, ())) == 1:
                    for k in ks:
                        tables[next(iter(star[method]))]['rowkeys'][k] += 1
    out = {}
    for t, v in sorted(tables.items()):
        out[t] = {'uses': v['uses'], 'files': sorted(v['files']), 'cols': dict(v['cols']), 'rowkeys': dict(v['rowkeys']),
                  'ksets': v['ksets'], 'num': sorted(v['num']), 'str': sorted(v['str']), 'date': sorted(v['date']),
                  'defs': coldefs.get(t, {}), 'pk': v.get('pk', [])}
    out['-ambiguous'] = AMBIG
    json.dump(out, sys.stdout, indent=1)


# ---- schema: python3 db/derive_schema.py --sql writes db/schema/10_DBIBS.sql and 20_KAIBS.sql ----
RESERVED = set('ALL ANALYZE BOTH CHANGE CHECK COLLATE CONDITION CURRENT_DATE CURSOR DATABASE DECLARE DELAYED DESCRIBE DIV DOUBLE EACH ELSEIF EXIT EXPLAIN FLOAT FORCE FOREIGN FUNCTION GENERAL GRANT IF IGNORE INFILE INOUT INTERVAL ITERATE KEYS KILL LEADING LEAVE LINES LOAD LOCK LONG LOOP MATCH OPTION OUT OUTFILE PROCEDURE PURGE RANGE READ REAL REFERENCES REGEXP RELEASE REPEAT REQUIRE RESIGNAL RESTRICT RETURN REVOKE RLIKE SCHEMA SELECT SEPARATOR SHOW SIGNAL SPATIAL SQL STRAIGHT_JOIN TRAILING TRIGGER UNDO UNLOCK UNSIGNED USAGE USE VARYING WHILE WRITE XOR ZEROFILL KEY TABLE ORDER GROUP LIMIT'.split())
# GLREL's key: DB_Zugriff.GET_DT_Adapter reads TableName & "S1".currval after an insert.
SEQUENCES = {'DBIBS': '\nCREATE SEQUENCE IF NOT EXISTS GLRELS1;\n'}
OTHERS = {'KABPRO', 'KABPOS', 'KABPOT', 'KABPON', 'KABPOA', 'KABGOZ', 'KABEKT', 'KABTL', 'KAVOR', 'OKABPOS'}
DATE_RE = re.compile(r'^(DAT|DAT_.*|.*_DAT|.*_DAT_.*|.*DATUM.*|DATZEIT|.*ZEITPUNKT|LOGON_TIME|GUELTIG.*|BEGINN|ENDE)$')
NUM_RE = re.compile(r'^(FIRMA|.*_FIRMA|LFDNR|.*_LFDNR|IDENT|ID|JAHR|MONAT|.*MENGE.*|.*BETRAG.*|.*SUMME.*|SUM_.*|.*PREIS|'
                    r'EP|GP|EP_.*|GP_.*|PROZ.*|.*_PROZ|PROZENT|ANZ.*|.*_ANZ|STD_.*|BEBU_.*|USERLEVEL|RABATT.*|SKONTO.*|'
                    r'FAKTOR.*|.*FAKTOR|BREITE|HOEHE|LAENGE|GEWICHT|SORT.*|REIHENFOLGE|U_JAHR|PRI|.*_ID|OBJECTID|KST|'
                    r'SACH_KTO|LFD_NR|NR_.*|AP_LFDNR|SPNR|BEZNR|SO_NR|GRP|SEITE|ZEILE|SPALTE|POSITION)$')
CLOB_RE = re.compile(r'^(DATEN|TEXT|.*RTF.*|.*LANGTEXT.*|.*LANG|NOTIZ|BEMERKUNG.*|.*_XML|XML|KOMMENTAR_LANG)$')
BLOB_RE = re.compile(r'^(BILD|LOGO|DOKUMENT|BLOB|.*_BILD|BILD_.*|FOTO|UNTERSCHRIFT)$')
# What the code's SQL does not tell: keys where its WHERE clauses name a row by fewer columns than
# pick it (GLSL_UST: firm, group and key; KABRDA: an invoice's lines; KABBIE: a trade's bidders;
# KASEKT: a sub-item's cost lines, numbered EKT; BV_BUERG, GLADKLW: the tie the code's clauses leave),
# text the code writes into a group number, and the display columns that the master-data lists
# (KASMA020 and the lists beside it) add to their own DataTables, which the tables must not hold.
HAND_PK = {'GLSL_UST': ['FIRMA', 'GRP', 'SL_UST'], 'BV_BUERG': ['ID_ADRESSE'], 'GLADKLW': ['NR_GLADTEXT'],
           'KABRDA': ['BKR', 'FIRMA', 'JAHR', 'NUMMER', 'TYP', 'ZEILE'], 'KABBIE': ['FIRMA', 'PROJEKT', 'NUMMER', 'BIETER'],
           'KASEKT': ['FIRMA', 'KATALOG', 'NUMMER', 'EKT'], 'ADPROTO': ['FIRMA', 'VERFAHREN', 'TABNAME', 'DATZEIT', 'LFDNR'],
           'GLBANKVERB': ['IDENT', 'LFDNR'], 'XIWERTE': ['IDENT', 'NR'], 'GLBESCHEINIGUNG': ['IDENT', 'LFDNR'],
           'GLADRESSENVERD': ['VIDENT', 'LFDNR'], 'GLEIBEABFRAGE': ['IDENT', 'LFDNR'],
           'FIEINMAL_FIRECHBU': ['FIRMA', 'ART', 'KEY_FIEINMAL', 'LFDNR'], 'GLADPOST': ['IDENT', 'ZL'],
           'GLBESCHARTFA': ['FIRMA', 'ART']}
HAND_TYPES = {'GLSL_UST': {'GRP': 'VARCHAR2(60)'}, 'GLBANKVERB': {'BLZ': 'VARCHAR2(255)', 'BLZ_LFDNR': 'VARCHAR2(255)'}}
DISPLAY_ONLY = {'KASGER': {'AFA_ANZ', 'BZ', 'EK', 'EP', 'OZ'}, 'KASLON': {'BZ', 'EK', 'OZ'}, 'KASMAT': {'BZ', 'EK', 'OZ'},
                'KASTL': {'BZ', 'EK', 'OZ', 'ST'}}
NOKEY_RE = re.compile(r'^(KZ_.*|.*_KZ|DAT.*|STATUS|LOESCH.*|.*_DAT|AKTIV|SL_UST|.*MENGE.*)$')


def coltype(c, v):
    if c in v['date'] or DATE_RE.match(c):
        return 'DATE'
    if BLOB_RE.match(c):
        return 'BLOB'
    if CLOB_RE.match(c):
        return 'CLOB'
    if c in v['str'] or c.startswith('NAME'):
        return None
    if c in v['num'] or NUM_RE.match(c):
        return 'NUMBER'
    return None


def key(sets, names):
    """The columns that pick one row: those of the WHERE clause the code uses most often to find
    or change rows, with those of the clauses that narrow it further (not other lookups)."""
    if not sets:
        return []
    sets = [tuple(x) for x in sets]
    base = set(max(sorted(set(sets)), key=lambda x: (sets.count(x), -len(x))))
    count = defaultdict(int)
    for x in sets:
        if base <= set(x):
            for c in x:
                count[c] += 1
    return [c for c in sorted(count, key=lambda c: -count[c]) if c in names and (c in base or count[c] > 1)][:6]


def plausible(c):
    return len(c) > 1 and not c.endswith('_') and not c.startswith('_') and c not in KEYWORDS and c not in RESERVED


def schema(d):
    files = {'DBIBS': [], 'KAIBS': [], 'SDS': []}
    for tset, names in d.pop('-ambiguous'):
        for c in names:  # an unqualified name is a column of one table only: drop row-use guesses
            holders = [t for t in tset if t in d and (c in d[t]['cols'] or c in d[t]['rowkeys'] or c in d[t]['defs'])]
            if len(holders) > 1:
                for t in holders:
                    if c not in d[t]['cols'] and c not in d[t]['defs']:
                        d[t]['rowkeys'].pop(c, None)
    for t, v in sorted(d.items()):
        if t in OTHERS or t.startswith('V$'):
            continue
        home = 'KAIBS' if re.match(r'^(KA|GE|OKA)', t) else 'SDS' if re.match(r'^(AL|OR)[A-Z]', t) else 'DBIBS'
        names = dict.fromkeys(v['defs'])
        names.update(dict.fromkeys(c for c in v['cols'] if plausible(c)))
        names.update(dict.fromkeys(c for c in sorted(v['rowkeys']) if plausible(c)))
        for c in DISPLAY_ONLY.get(t, ()):
            names.pop(c, None)
        if not names:
            continue
        pk = HAND_PK.get(t) or v['pk'] or key(v['ksets'], names)
        types = {c: HAND_TYPES.get(t, {}).get(c) or v['defs'].get(c) or coltype(c, v) for c in names}
        fixed = sum(int(n) for x in types.values() if x for n in re.findall(r'CHAR2?\s*\((\d+)', x))
        width = min(255, (15000 - fixed) // max(1, sum(1 for x in types.values() if x is None)))
        lines = []
        for c in names:
            ty = types[c] or ('VARCHAR2(%d)' % (min(width, 100) if c in pk else width) if width >= 20 or c in pk else 'CLOB')
            ty = re.sub(r'\bNUMERIC\b', 'NUMBER', re.sub(r'\bDATETIME\b', 'DATE', ty))
            if ty == 'CHAR':
                ty = 'CHAR(1)'
            lines.append('  %s %s%s' % (c, ty, ' NOT NULL' if c in pk and 'NOT NULL' not in ty else ''))
        if pk:
            lines.append('  PRIMARY KEY (%s)' % ', '.join(pk))
        files[home].append('CREATE OR REPLACE TABLE %s (\n%s\n);\n' % (t, ',\n'.join(lines)))
    for db, stmts in files.items():
        with open('db/schema/%s_%s.sql' % ({'DBIBS': '10', 'KAIBS': '20', 'SDS': '40'}[db], db), 'w') as f:
            f.write('-- Tables of the %s database (written by db/derive_schema.py --sql from the code\'s SQL and row uses).\n'
                    'USE %s;\n\n' % (db, db) + '\n'.join(stmts) + SEQUENCES.get(db, ''))


if __name__ == '__main__':
    if sys.argv[1:2] == ['--sql']:
        schema(json.load(open(sys.argv[2])))
    else:
        main()
