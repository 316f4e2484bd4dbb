#!/bin/bash
# Installs the feed libraries as an installer would: each "src/Feed Library/<library>.sql", after
# the table in FeedLibrary.table, becomes the SQLite file "<library>.mdb" in the folder the program
# opens, "JALNOVIO/SRNS Files/Feed Library"
# under the user's Documents folder (under Mono that is $HOME), unless the file is there already,
# so feeds a user saved to the personal library are kept.
set -e
command -v sqlite3 >/dev/null || { echo "install-feed-libraries.sh needs sqlite3 (apt-get install sqlite3)" >&2; exit 1; }
src="$(cd "$(dirname "$0")" && pwd)/src/Feed Library"
dest="$HOME/JALNOVIO/SRNS Files/Feed Library"
mkdir -p "$dest"
for sql in "$src"/*.sql; do
    mdb="$dest/$(basename "$sql" .sql).mdb"
    if [ ! -e "$mdb" ]; then
        rm -f "$mdb.part"
        cat "$src/FeedLibrary.table" "$sql" | sqlite3 "$mdb.part"
        mv "$mdb.part" "$mdb"
        echo "installed $mdb"
    fi
done
