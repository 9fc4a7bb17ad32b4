-- The session cache of the web portal that the dispatcher reads (TranPipe): one row per session
-- token, bp098_key = MD5 (hex) of the token, the fourth column = the session XML in Base64.
CREATE TABLE IF NOT EXISTS bp098_tbcache (
    bp098_id      serial PRIMARY KEY,
    bp098_key     varchar(32) NOT NULL UNIQUE,
    bp098_created timestamp NOT NULL DEFAULT now(),
    bp098_value   text NOT NULL
);
