#!/usr/bin/env python3
"""Stand-in for the Oracle server's SQL dialect: a small proxy between the ODBC driver and MariaDB.

It forwards the MySQL client/server protocol unchanged, except the text of COM_QUERY and
COM_STMT_PREPARE, in which it rewrites the Oracle forms MariaDB (sql_mode ORACLE) rejects:
  DELETE t WHERE ...                  -> DELETE FROM t WHERE ...
  INSERT INTO t alias VALUES/(...)    -> INSERT INTO t VALUES/(...)
  CHAR(n BYTE), VARCHAR2(n CHAR)      -> CHAR(n), VARCHAR2(n)
  ALTER TABLE t MODIFY (a x, b y)     -> ALTER TABLE t MODIFY a x, MODIFY b y
  ALTER SESSION SET name = value      -> SET @name = value
sys_context and the V$ views are functions and views of the schema (db/schema).
It also hides SSL from the client, so that the stream stays readable.
Usage: sqlfront.py LISTEN_PORT SERVER_PORT   (both on 127.0.0.1)
"""
import asyncio
import re
import sys

COM_QUERY, COM_STMT_PREPARE = 0x03, 0x16
CLIENT_SSL = 0x0800
ID = r'[\w$#."]+'
RULES = [
    (re.compile(r'^(\s*DELETE)\s+(?!FROM\b)(?=' + ID + r')', re.I), r'\1 FROM '),
    (re.compile(r'^(\s*INSERT\s+INTO\s+' + ID + r')\s+(?!VALUES\b|SELECT\b|WITH\b|PARTITION\b)[A-Za-z_]\w*'
                r'(?=\s*(?:\(|VALUES\b|SELECT\b))', re.I), r'\1'),
    (re.compile(r'\(\s*(\d+)\s+(?:BYTE|CHAR)\s*\)', re.I), r'(\1)'),
    (re.compile(r'^\s*ALTER\s+SESSION\s+SET\s+(\w+)\s*=', re.I), r'SET @\1 ='),
]
MODIFY = re.compile(r'^(\s*ALTER\s+TABLE\s+' + ID + r'\s+)MODIFY\s*\((.*)\)\s*;?\s*$', re.I | re.S)


def split_top(text):
    """Splits a column list at the commas outside parentheses."""
    parts, depth, start = [], 0, 0
    for i, ch in enumerate(text):
        depth += (ch == '(') - (ch == ')')
        if ch == ',' and depth == 0:
            parts.append(text[start:i].strip())
            start = i + 1
    parts.append(text[start:].strip())
    return parts


def rewrite(sql):
    for pattern, repl in RULES:
        sql = pattern.sub(repl, sql)
    m = MODIFY.match(sql)
    if m:
        sql = m.group(1) + ', '.join('MODIFY ' + col for col in split_top(m.group(2)))
    return sql


async def pipe_server(reader, writer):
    """Server to client: hides the SSL capability in the greeting, then copies bytes."""
    try:
        head = await reader.readexactly(4)
        body = bytearray(await reader.readexactly(int.from_bytes(head[:3], 'little')))
        if body and body[0] == 10:
            at = body.index(0, 1) + 1 + 4 + 8 + 1
            caps = int.from_bytes(body[at:at + 2], 'little') & ~CLIENT_SSL
            body[at:at + 2] = caps.to_bytes(2, 'little')
        writer.write(head + body)
        while data := await reader.read(65536):
            writer.write(data)
            await writer.drain()
    except (asyncio.IncompleteReadError, ConnectionError):
        pass
    finally:
        writer.close()


async def pipe_client(reader, writer):
    """Client to server: rewrites the text of each new query or prepare command."""
    try:
        while True:
            head = await reader.readexactly(4)
            size = int.from_bytes(head[:3], 'little')
            body = await reader.readexactly(size)
            if head[3] == 0 and size < 0xFFFFFF and body[:1] in (bytes([COM_QUERY]), bytes([COM_STMT_PREPARE])):
                text = body[1:].decode('utf-8', 'surrogateescape')
                new = rewrite(text)
                if new != text:
                    body = body[:1] + new.encode('utf-8', 'surrogateescape')
                    head = len(body).to_bytes(3, 'little') + head[3:]
            writer.write(head + body)
            await writer.drain()
    except (asyncio.IncompleteReadError, ConnectionError):
        pass
    finally:
        writer.close()


async def main(listen, server):
    async def handle(c_reader, c_writer):
        try:
            s_reader, s_writer = await asyncio.open_connection('127.0.0.1', server)
        except OSError:
            c_writer.close()
            return
        await asyncio.gather(pipe_client(c_reader, s_writer), pipe_server(s_reader, c_writer))

    srv = await asyncio.start_server(handle, '127.0.0.1', listen)
    async with srv:
        await srv.serve_forever()


if __name__ == '__main__':
    asyncio.run(main(int(sys.argv[1]), int(sys.argv[2])))
